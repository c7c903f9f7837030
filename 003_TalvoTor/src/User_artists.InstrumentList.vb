' Refills CanvasField02 with a fixed set of entries each time the selection in Border01 changes,
' choosing the set by comparing the selected item with six category values taken from
' StringTable.cka. The handler first sets the current thread's culture and UI culture, then clears
' CanvasField02, reads the selection as a string, and walks an If/ElseIf chain in which the first
' matching category appends its entries in a fixed order. A selection that matches none of the six
' leaves the list empty, because the clear happens before any comparison. Any exception raised
' after the culture is set is caught and passed to RecordBuffers.LogError instead of propagating
' to whatever raised the event.
Imports System.Threading
Imports System.Data.SQLite
Imports System.Globalization
Imports System.Windows.Controls

Partial Public NotInheritable Class User_artists
    Inherits UserControl

    ''' <summary>
    ''' Runs on every SelectionChanged from Border01, so CanvasField02 always holds only the entries
    ''' for the latest choice. The event arguments are never read; the selection is read directly
    ''' from Border01 instead.
    ''' </summary>
    Private Sub OnCategoryChanged(sender As Object, e As SelectionChangedEventArgs) Handles Border01.SelectionChanged
        ' Sets the thread culture from the name given by StringTable.cka(2107601214) before any
        ' other work, and passing True lets the user's regional overrides apply. The setting stays
        ' on this thread after the handler returns, so later culture-sensitive formatting and
        ' parsing on the same thread also use it. This line sits outside the Try, so an exception
        ' from the CultureInfo constructor reaches the caller instead of being logged.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(StringTable.cka(2107601214), True)
        ' The UI culture gets the same name, keeping resource lookups on this thread in step with
        ' the formatting culture set just above; like that line, it is outside the Try and not
        ' covered by the logging below.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(StringTable.cka(2107601214), True)
        ' Everything from the clear onward is guarded, so a failure at any step is logged and the
        ' handler returns normally, leaving CanvasField02 in whatever state it had reached, for
        ' example empty if the conversion below fails or partly filled if an Add throws.
        Try
            ' Clearing first is what stops categories from piling up: without it, choosing one
            ' category and then another would show both lists one after the other. In WPF,
            ' Items.Clear throws InvalidOperationException when the control's items come from
            ' ItemsSource, and that case ends in the Catch below.
            CanvasField02().Items.Clear()
            ' CStr converts the selected item; if it cannot be turned into a String, the
            ' InvalidCastException is caught and logged, and the list stays empty because it was
            ' already cleared.
            Dim SelectedGenre As String = CStr(Border01().SelectedItem)

            ' The categories are tested in order and only the first equal one runs, so if two
            ' category values were ever equal the later branch could never run. Each branch
            ' appends its entries in the written order, which makes the order of these Add calls
            ' the order in which the list presents them.
            If SelectedGenre = StringTable.cka(2107604394) Then
                ' First category, 55 entries, added one at a time from here through the last Add
                ' before the next ElseIf. ItemCollection.Add does not reject duplicates, so a
                ' value repeated within a branch would show up twice.
                CanvasField02().Items.Add(StringTable.cka(2107604097))
                CanvasField02().Items.Add(StringTable.cka(2107604932))
                CanvasField02().Items.Add(StringTable.cka(2107483807))
                CanvasField02().Items.Add(StringTable.cka(2107483875))
                CanvasField02().Items.Add(StringTable.cka(2107604576))
                CanvasField02().Items.Add(StringTable.cka(2107483840))
                CanvasField02().Items.Add(StringTable.cka(2107604512))
                CanvasField02().Items.Add(StringTable.cka(2107483862))
                CanvasField02().Items.Add(StringTable.cka(2107484455))
                CanvasField02().Items.Add(StringTable.cka(2107597079))
                CanvasField02().Items.Add(StringTable.cka(2107484422))
                CanvasField02().Items.Add(StringTable.cka(2107481937))
                CanvasField02().Items.Add(StringTable.cka(2107482037))
                CanvasField02().Items.Add(StringTable.cka(2107484535))
                CanvasField02().Items.Add(StringTable.cka(2107604472))
                CanvasField02().Items.Add(StringTable.cka(2107484486))
                CanvasField02().Items.Add(StringTable.cka(2107484510))
                CanvasField02().Items.Add(StringTable.cka(2107604373))
                CanvasField02().Items.Add(StringTable.cka(2107484588))
                CanvasField02().Items.Add(StringTable.cka(2107484592))
                CanvasField02().Items.Add(StringTable.cka(2107604765))
                CanvasField02().Items.Add(StringTable.cka(2107597162))
                CanvasField02().Items.Add(StringTable.cka(2107484549))
                CanvasField02().Items.Add(StringTable.cka(2107604903))
                CanvasField02().Items.Add(StringTable.cka(2107604133))
                CanvasField02().Items.Add(StringTable.cka(2107484561))
                CanvasField02().Items.Add(StringTable.cka(2107484647))
                CanvasField02().Items.Add(StringTable.cka(2107484661))
                CanvasField02().Items.Add(StringTable.cka(2107604886))
                CanvasField02().Items.Add(StringTable.cka(2107604645))
                CanvasField02().Items.Add(StringTable.cka(2107604557))
                CanvasField02().Items.Add(StringTable.cka(2107484665))
                CanvasField02().Items.Add(StringTable.cka(2107484618))
                CanvasField02().Items.Add(StringTable.cka(2107604785))
                CanvasField02().Items.Add(StringTable.cka(2107604863))
                CanvasField02().Items.Add(StringTable.cka(2107484634))
                CanvasField02().Items.Add(StringTable.cka(2107604495))
                CanvasField02().Items.Add(StringTable.cka(2107604388))
                CanvasField02().Items.Add(StringTable.cka(2107597235))
                CanvasField02().Items.Add(StringTable.cka(2107482012))
                CanvasField02().Items.Add(StringTable.cka(2107604721))
                CanvasField02().Items.Add(StringTable.cka(2107484172))
                CanvasField02().Items.Add(StringTable.cka(2107484189))
                CanvasField02().Items.Add(StringTable.cka(2107484264))
                CanvasField02().Items.Add(StringTable.cka(2107603975))
                CanvasField02().Items.Add(StringTable.cka(2107597215))
                CanvasField02().Items.Add(StringTable.cka(2107604180))
                CanvasField02().Items.Add(StringTable.cka(2107484286))
                CanvasField02().Items.Add(StringTable.cka(2107604095))
                CanvasField02().Items.Add(StringTable.cka(2107484238))
                CanvasField02().Items.Add(StringTable.cka(2107597143))
                CanvasField02().Items.Add(StringTable.cka(2107604207))
                CanvasField02().Items.Add(StringTable.cka(2107482096))
                CanvasField02().Items.Add(StringTable.cka(2107604611))
                CanvasField02().Items.Add(StringTable.cka(2107597097))
            ElseIf SelectedGenre = StringTable.cka(2107602490) Then
                CanvasField02().Items.Add(StringTable.cka(2107603757))
                CanvasField02().Items.Add(StringTable.cka(2107602165))
                CanvasField02().Items.Add(StringTable.cka(2107483348))
                CanvasField02().Items.Add(StringTable.cka(2107483657))
                CanvasField02().Items.Add(StringTable.cka(2107602588))
                CanvasField02().Items.Add(StringTable.cka(2107483679))
                CanvasField02().Items.Add(StringTable.cka(2107483756))
                CanvasField02().Items.Add(StringTable.cka(2107603948))
                CanvasField02().Items.Add(StringTable.cka(2107602486))
                CanvasField02().Items.Add(StringTable.cka(2107483761))
                CanvasField02().Items.Add(StringTable.cka(2107602533))
                CanvasField02().Items.Add(StringTable.cka(2107602499))
                CanvasField02().Items.Add(StringTable.cka(2107603306))
                CanvasField02().Items.Add(StringTable.cka(2107603044))
                CanvasField02().Items.Add(StringTable.cka(2107603459))
                CanvasField02().Items.Add(StringTable.cka(2107602683))
                CanvasField02().Items.Add(StringTable.cka(2107603587))
                CanvasField02().Items.Add(StringTable.cka(2107603844))
                CanvasField02().Items.Add(StringTable.cka(2107483740))
                CanvasField02().Items.Add(StringTable.cka(2107603694))
                CanvasField02().Items.Add(StringTable.cka(2107603622))
                CanvasField02().Items.Add(StringTable.cka(2107604253))
                CanvasField02().Items.Add(StringTable.cka(2107603015))
                CanvasField02().Items.Add(StringTable.cka(2107483809))
                CanvasField02().Items.Add(StringTable.cka(2107483824))
                CanvasField02().Items.Add(StringTable.cka(2107482061))
                CanvasField02().Items.Add(StringTable.cka(2107603143))
                CanvasField02().Items.Add(StringTable.cka(2107483714))
                CanvasField02().Items.Add(StringTable.cka(2107604346))
                CanvasField02().Items.Add(StringTable.cka(2107602603))
                CanvasField02().Items.Add(StringTable.cka(2107482067))
                CanvasField02().Items.Add(StringTable.cka(2107603237))
                CanvasField02().Items.Add(StringTable.cka(2107483783))
                CanvasField02().Items.Add(StringTable.cka(2107603000))
                CanvasField02().Items.Add(StringTable.cka(2107603101))
                CanvasField02().Items.Add(StringTable.cka(2107604283))
                CanvasField02().Items.Add(StringTable.cka(2107603408))
                CanvasField02().Items.Add(StringTable.cka(2107603804))
                CanvasField02().Items.Add(StringTable.cka(2107483787))
                CanvasField02().Items.Add(StringTable.cka(2107603824))
                CanvasField02().Items.Add(StringTable.cka(2107603580))
                CanvasField02().Items.Add(StringTable.cka(2107603367))
                CanvasField02().Items.Add(StringTable.cka(2107603342))
                CanvasField02().Items.Add(StringTable.cka(2107603671))
                CanvasField02().Items.Add(StringTable.cka(2107603926))
                CanvasField02().Items.Add(StringTable.cka(2107603115))
                CanvasField02().Items.Add(StringTable.cka(2107603214))
                CanvasField02().Items.Add(StringTable.cka(2107603733))
            ElseIf SelectedGenre = StringTable.cka(2107601170) Then
                CanvasField02().Items.Add(StringTable.cka(2107601154))
                CanvasField02().Items.Add(StringTable.cka(2107481635))
                CanvasField02().Items.Add(StringTable.cka(2107601387))
                CanvasField02().Items.Add(StringTable.cka(2107600962))
                CanvasField02().Items.Add(StringTable.cka(2107483313))
                CanvasField02().Items.Add(StringTable.cka(2107483289))
                CanvasField02().Items.Add(StringTable.cka(2107601280))
                CanvasField02().Items.Add(StringTable.cka(2107483373))
                CanvasField02().Items.Add(StringTable.cka(2107601236))
                CanvasField02().Items.Add(StringTable.cka(2107600993))
                CanvasField02().Items.Add(StringTable.cka(2107601355))
                CanvasField02().Items.Add(StringTable.cka(2107601068))
                CanvasField02().Items.Add(StringTable.cka(2107483377))
                CanvasField02().Items.Add(StringTable.cka(2107600953))
            ElseIf SelectedGenre = StringTable.cka(2107601144) Then
                CanvasField02().Items.Add(StringTable.cka(2107602737))
                CanvasField02().Items.Add(StringTable.cka(2107483334))
                CanvasField02().Items.Add(StringTable.cka(2107601630))
                CanvasField02().Items.Add(StringTable.cka(2107601650))
                CanvasField02().Items.Add(StringTable.cka(2107601463))
                CanvasField02().Items.Add(StringTable.cka(2107601992))
                CanvasField02().Items.Add(StringTable.cka(2107602198))
                CanvasField02().Items.Add(StringTable.cka(2107602019))
                CanvasField02().Items.Add(StringTable.cka(2107602930))
                CanvasField02().Items.Add(StringTable.cka(2107601474))
                CanvasField02().Items.Add(StringTable.cka(2107602265))
                CanvasField02().Items.Add(StringTable.cka(2107602846))
                CanvasField02().Items.Add(StringTable.cka(2107602306))
                CanvasField02().Items.Add(StringTable.cka(2107601701))
                CanvasField02().Items.Add(StringTable.cka(2107601953))
                CanvasField02().Items.Add(StringTable.cka(2107601130))
                CanvasField02().Items.Add(StringTable.cka(2107601428))
                CanvasField02().Items.Add(StringTable.cka(2107601580))
                CanvasField02().Items.Add(StringTable.cka(2107483957))
                CanvasField02().Items.Add(StringTable.cka(2107601935))
                CanvasField02().Items.Add(StringTable.cka(2107601762))
                CanvasField02().Items.Add(StringTable.cka(2107602874))
                CanvasField02().Items.Add(StringTable.cka(2107602850))
                CanvasField02().Items.Add(StringTable.cka(2107483963))
                CanvasField02().Items.Add(StringTable.cka(2107602131))
                CanvasField02().Items.Add(StringTable.cka(2107483927))
                CanvasField02().Items.Add(StringTable.cka(2107602718))
                CanvasField02().Items.Add(StringTable.cka(2107484000))
                CanvasField02().Items.Add(StringTable.cka(2107602054))
                CanvasField02().Items.Add(StringTable.cka(2107484020))
                CanvasField02().Items.Add(StringTable.cka(2107602901))
                CanvasField02().Items.Add(StringTable.cka(2107601877))
                CanvasField02().Items.Add(StringTable.cka(2107602375))
                CanvasField02().Items.Add(StringTable.cka(2107601803))
                CanvasField02().Items.Add(StringTable.cka(2107601518))
                CanvasField02().Items.Add(StringTable.cka(2107601901))
                CanvasField02().Items.Add(StringTable.cka(2107484025))
                CanvasField02().Items.Add(StringTable.cka(2107602291))
                CanvasField02().Items.Add(StringTable.cka(2107602407))
                CanvasField02().Items.Add(StringTable.cka(2107602755))
                CanvasField02().Items.Add(StringTable.cka(2107601785))
                CanvasField02().Items.Add(StringTable.cka(2107601547))
                CanvasField02().Items.Add(StringTable.cka(2107602225))
                CanvasField02().Items.Add(StringTable.cka(2107601746))
                CanvasField02().Items.Add(StringTable.cka(2107601726))
                CanvasField02().Items.Add(StringTable.cka(2107483978))
            ElseIf SelectedGenre = StringTable.cka(2107597266) Then
                CanvasField02().Items.Add(StringTable.cka(2107484069))
                CanvasField02().Items.Add(StringTable.cka(2107481608))
                CanvasField02().Items.Add(StringTable.cka(2107484241))
                CanvasField02().Items.Add(StringTable.cka(2107481631))
                CanvasField02().Items.Add(StringTable.cka(2107597490))
                CanvasField02().Items.Add(StringTable.cka(2107597396))
                CanvasField02().Items.Add(StringTable.cka(2107484095))
                CanvasField02().Items.Add(StringTable.cka(2107481705))
                CanvasField02().Items.Add(StringTable.cka(2107481727))
                CanvasField02().Items.Add(StringTable.cka(2107596910))
                CanvasField02().Items.Add(StringTable.cka(2107481692))
                CanvasField02().Items.Add(StringTable.cka(2107481769))
                CanvasField02().Items.Add(StringTable.cka(2107597757))
                CanvasField02().Items.Add(StringTable.cka(2107596985))
                CanvasField02().Items.Add(StringTable.cka(2107484325))
                CanvasField02().Items.Add(StringTable.cka(2107484045))
                CanvasField02().Items.Add(StringTable.cka(2107597006))
                CanvasField02().Items.Add(StringTable.cka(2107597672))
                CanvasField02().Items.Add(StringTable.cka(2107481729))
                CanvasField02().Items.Add(StringTable.cka(2107484060))
                CanvasField02().Items.Add(StringTable.cka(2107481745))
                CanvasField02().Items.Add(StringTable.cka(2107596874))
                CanvasField02().Items.Add(StringTable.cka(2107596955))
                CanvasField02().Items.Add(StringTable.cka(2107597573))
                CanvasField02().Items.Add(StringTable.cka(2107597768))
                CanvasField02().Items.Add(StringTable.cka(2107481826))
                CanvasField02().Items.Add(StringTable.cka(2107596805))
                CanvasField02().Items.Add(StringTable.cka(2107481843))
                CanvasField02().Items.Add(StringTable.cka(2107481804))
                CanvasField02().Items.Add(StringTable.cka(2107597653))
                CanvasField02().Items.Add(StringTable.cka(2107597799))
                CanvasField02().Items.Add(StringTable.cka(2107481817))
                CanvasField02().Items.Add(StringTable.cka(2107474222))
                CanvasField02().Items.Add(StringTable.cka(2107474225))
                CanvasField02().Items.Add(StringTable.cka(2107484156))
                CanvasField02().Items.Add(StringTable.cka(2107484112))
                CanvasField02().Items.Add(StringTable.cka(2107474184))
                CanvasField02().Items.Add(StringTable.cka(2107474203))
                CanvasField02().Items.Add(StringTable.cka(2107483682))
                CanvasField02().Items.Add(StringTable.cka(2107474299))
                CanvasField02().Items.Add(StringTable.cka(2107474256))
                CanvasField02().Items.Add(StringTable.cka(2107597367))
                CanvasField02().Items.Add(StringTable.cka(2107474339))
                CanvasField02().Items.Add(StringTable.cka(2107597254))
                CanvasField02().Items.Add(StringTable.cka(2107474362))
            ElseIf SelectedGenre = StringTable.cka(2107597545) Then
                CanvasField02().Items.Add(StringTable.cka(2107598084))
                CanvasField02().Items.Add(StringTable.cka(2107598320))
                CanvasField02().Items.Add(StringTable.cka(2107597540))
                CanvasField02().Items.Add(StringTable.cka(2107598257))
                CanvasField02().Items.Add(StringTable.cka(2107597534))
                CanvasField02().Items.Add(StringTable.cka(2107598238))
                CanvasField02().Items.Add(StringTable.cka(2107484331))
                CanvasField02().Items.Add(StringTable.cka(2107484290))
                CanvasField02().Items.Add(StringTable.cka(2107484318))
                CanvasField02().Items.Add(StringTable.cka(2107598300))
                CanvasField02().Items.Add(StringTable.cka(2107598185))
                CanvasField02().Items.Add(StringTable.cka(2107474322))
                CanvasField02().Items.Add(StringTable.cka(2107484358))
                CanvasField02().Items.Add(StringTable.cka(2107597828))
                ' Last entry of the sixth category. After any branch, or after no match, the
                ' handler ends without setting a selection in CanvasField02, so any selection
                ' there is whatever the control does on its own after its items change.
                CanvasField02().Items.Add(StringTable.cka(2107598153))

            End If

        Catch ex As Exception
            ' The logged text joins a prefix, ex.Message, a separator and ex.ToString, and in .NET
            ' ToString already contains the exception type, message and stack trace, so the
            ' message text appears twice in the entry. Nothing is rethrown, so the code that
            ' raised SelectionChanged sees a normal return.
            RecordBuffers.LogError(StringTable.cka(2107601035) + ex.Message + StringTable.cka(2107601122) + ex.ToString)
        End Try
    End Sub

End Class
