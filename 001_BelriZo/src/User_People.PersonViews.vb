' Fills a person-details panel and switches between three list views on a UserControl. The list
' selection handler clears every detail field, then scans RecordStore's parallel arrays by one
' shared index for the entry whose sellername equals the selected item's text, and copies that
' index's values into labels and numeric controls. Each of the three click handlers refills a list
' with empty arguments, shows exactly one of three controls and hides the two grids.
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class User_People
    Inherits UserControl

    Private Sub ShowSelectedPersonDetails(e As Object, _
                                          [as] As SelectionChangedEventArgs) Handles lst_people.SelectionChanged

        ' Both the formatting and UI cultures of the current thread are set before any value is
        ' turned into label text, so dates and numbers joined into strings below follow that
        ' culture.
        Thread.CurrentThread.CurrentCulture = _
            New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Thread.CurrentThread.CurrentUICulture = _
            New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
        Dim i As Integer = 0
        ' Clearing every field first means a selection with no matching name leaves a blank panel
        ' instead of the previously selected person's data.
        Try
            txt_people_namereal.Content = String.Empty
            txt_regdate.Content = String.Empty
            txt_compid.Content = String.Empty
            rad_type.Content = String.Empty
            txt_endday.Content = String.Empty
            txt_created_by.Content = StringDecoder.GetString(1203303276)
            txt_leftdays.Content = StringDecoder.GetString(1203303276)
            txt_usernum.Content = StringDecoder.GetString(1203303276)
            txt_creat_sell.Value = 0
            txt_leftday_sell.Value = 0
            txt_usernum_sell.Value = 0
            txt_admin_price.Content = String.Empty
            txt_admin_sellday.Content = String.Empty
            txt_admin_sellmonth.Content = String.Empty
            txt_sell_pay.Content = String.Empty
            Label27.Content = String.Empty
            txt_August.Content = String.Empty
            i = 0
            ' Linear scan over indices 0 to 500: when index 500 fails, i becomes 501 and the loop
            ' ends. The first match wins, so with duplicate names only the lowest index is shown.
            Do
                If CStr(lst_people.SelectedItem) = RecordStore.sellername(i) Then

                    txt_people_namereal.Content = RecordStore.sellername(i)
                    ' The registration date is followed by the MonthsBetween result for that date
                    ' and a fixed 1700-01-01 date, placed between two decoded strings.
                    txt_regdate.Content = RecordStore.regdate(i) & StringDecoder.GetString(1203305911) &
                                          ScoreHelpers.MonthsBetween(RecordStore.regdate(i), New Date(1700, 1, 1)) & StringDecoder.GetString(1203249208)
                    txt_compid.Content = RecordStore.sellercompidasli(i)
                    rad_type.Content = RecordStore.sellertype(i)
                    txt_endday.Content = RecordStore.sellerendday(i)
                    txt_created_by.Content = RecordStore.sellibycreated(i) & StringDecoder.GetString(1203282612)
                    txt_leftdays.Content = RecordStore.sellileftdayes(i) & StringDecoder.GetString(1203282612)
                    txt_usernum.Content = RecordStore.sellerusernum(i) & StringDecoder.GetString(1203282612)
                    ' The numeric controls get the same three values that were just shown as text.
                    txt_creat_sell.Value = RecordStore.sellibycreated(i)
                    txt_leftday_sell.Value = RecordStore.sellileftdayes(i)
                    txt_usernum_sell.Value = RecordStore.sellerusernum(i)
                    ' Only the admin price goes through FormatNumber. The other values are
                    ' converted by plain concatenation or assignment.
                    txt_admin_price.Content = ScoreHelpers.FormatNumber(RecordStore.adminpricetaked(i))
                    txt_admin_sellday.Content = RecordStore.persentage(i) & StringDecoder.GetString(1203361971)
                    txt_admin_sellmonth.Content = RecordStore.JunePrice(i)
                    txt_sell_pay.Content = RecordStore.JulyPrice(i)
                    txt_August.Content = RecordStore.AugustPrice(i)


                    Exit Do
                Else
                    i += 1
                End If
            Loop Until i > 500
        Catch ex As Exception
            ' Any exception in the reset or the scan is logged with its message and full text.
            ' Fields already set keep their values.
            ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
        Finally
            i = 0
        End Try


    End Sub

    Private Sub ShowCelebritiesView(e As Object, _
                                   [as] As RoutedEventArgs) Handles bCelebrities.Click
        ' Celebrities view: only BTN_viewincomelist becomes visible.
        FillFirstList(String.Empty, String.Empty)
        BTN_change_income_show.Visibility = Visibility.Hidden
        BTN_viewincomelist.Visibility = Visibility.Visible
        BTN_change_income_close.Visibility = Visibility.Hidden
        if_systemic.Visibility = Visibility.Hidden
        Grid_change.Visibility = Visibility.Hidden
        Grid_extra.Visibility = Visibility.Hidden
    End Sub


    Private Sub ShowProducersView(e As Object, _
                                   [as] As RoutedEventArgs) Handles bProducers.Click
        ' Producers view: only BTN_change_income_close becomes visible.
        FillSecondList(String.Empty, String.Empty)
        BTN_change_income_show.Visibility = Visibility.Hidden
        BTN_viewincomelist.Visibility = Visibility.Hidden
        BTN_change_income_close.Visibility = Visibility.Visible
        if_systemic.Visibility = Visibility.Hidden
        Grid_change.Visibility = Visibility.Hidden
        Grid_extra.Visibility = Visibility.Hidden
    End Sub

    Private Sub ShowWritersView(e As Object, _
                                  [as] As RoutedEventArgs) Handles bWriters.Click
        ' Writers view: only if_systemic becomes visible.
        FillThirdList(String.Empty, String.Empty)
        BTN_change_income_show.Visibility = Visibility.Hidden
        BTN_viewincomelist.Visibility = Visibility.Hidden
        BTN_change_income_close.Visibility = Visibility.Hidden
        if_systemic.Visibility = Visibility.Visible
        Grid_change.Visibility = Visibility.Hidden
        Grid_extra.Visibility = Visibility.Hidden
    End Sub

End Class
