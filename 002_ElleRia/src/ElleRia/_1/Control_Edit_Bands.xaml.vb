' Fills three combo boxes with item lists and switches which of them is shown. Each list builder
' first sets the current thread's culture and UI culture to fr-FR, then clears its combo and adds
' entries. The entries come from fixed literals, or from the arrays ISO_AssetClass and
' Liste_Codes_Bands, where only non-empty slots are copied. Three button handlers then make
' exactly one of Combo_Fund_Bands, Combo_Index_Bands and Combo_WorstOf_Bands visible and collapse
' the other two.
Imports System.Threading
Imports System.Globalization
Imports System.Windows

Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Bands
    Inherits System.Windows.Controls.UserControl

#Region "Fonctions"
    ''' <summary>
    ''' Replaces the contents of Combo_Index_Bands with a fixed list, chosen by an exact,
    ''' case-sensitive comparison of e against four labels, then sets the combo's text to one of the
    ''' items just added.
    ''' </summary>
    Private Sub Creer_Liste_xyz(ByVal e As String)
        ' The culture change persists on the calling thread after this method returns, so later
        ' number and date formatting on that thread also uses fr-FR.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("fr-FR", True)
        Try
            ' Because the combo is cleared before the If, a value of e that matches none of the
            ' four labels leaves the combo empty with no text set.
            Combo_Index_Bands.Items.Clear()
            If e = "Obligation" Then

                Combo_Index_Bands.Items.Clear()
                Combo_Index_Bands.Items.Add("Sovereigns")
                Combo_Index_Bands.Items.Add("Agencies")
                Combo_Index_Bands.Items.Add("Covered Bonds")
                Combo_Index_Bands.Items.Add("Asset Backed Securities")
                Combo_Index_Bands.Items.Add("Senior Secured Loans")
                Combo_Index_Bands.Items.Add("Senior Unsecured Bonds")

                Combo_Index_Bands.Items.Add("High Yield Bonds")

                Combo_Index_Bands.Items.Add("Fund Of Hedge Funds")

                Combo_Index_Bands.Text = "Fund Of Hedge Funds"

            ElseIf e = "Immobilier" Then
                Combo_Index_Bands.Items.Clear()
                Combo_Index_Bands.Items.Add("UK_Commercial")
                Combo_Index_Bands.Items.Add("France")
                Combo_Index_Bands.Items.Add("Japan")

                Combo_Index_Bands.Items.Add("China")
                Combo_Index_Bands.Text = "UK_Commercial"
            ElseIf e = "Equities/ETFS" Then
                Combo_Index_Bands.Items.Clear()
                Combo_Index_Bands.Items.Add("Aerospace/Defense")
                Combo_Index_Bands.Items.Add("Automobiles/Equipment")
                Combo_Index_Bands.Items.Add("Banks")

                Combo_Index_Bands.Items.Add("Building/Construction")
                Combo_Index_Bands.Items.Add("Chemical")
                Combo_Index_Bands.Items.Add("Capital Goods")

                Combo_Index_Bands.Items.Add("Consumer Services")
                Combo_Index_Bands.Items.Add("Diversified Fn")
                Combo_Index_Bands.Items.Add("Drugs/Biotechnology")

                Combo_Index_Bands.Items.Add("Electricity")
                Combo_Index_Bands.Items.Add("Energy-Oil-Gas")
                Combo_Index_Bands.Items.Add("Financial Institutions")

                Combo_Index_Bands.Items.Add("Gas,Water/Multi-Util")
                Combo_Index_Bands.Items.Add("Health Care Providers/Services")
                Combo_Index_Bands.Items.Add("Holding Companies/ Conglomerates")

                Combo_Index_Bands.Items.Add("Household Goods")
                Combo_Index_Bands.Items.Add("Insurance")
                Combo_Index_Bands.Items.Add("Leisure Equip/Prods")

                Combo_Index_Bands.Items.Add("Media")
                Combo_Index_Bands.Items.Add("Metals/Mining/Crude Materials")
                Combo_Index_Bands.Items.Add("Pharmaceuticals")

                Combo_Index_Bands.Items.Add("Real Estate")
                Combo_Index_Bands.Items.Add("Retailers")
                Combo_Index_Bands.Items.Add("Semiconductors/Semiconductor Equip")

                Combo_Index_Bands.Items.Add("Software/IT Services")
                Combo_Index_Bands.Items.Add("Technology Hardware/Equip")
                Combo_Index_Bands.Items.Add("Telecommunications")

                Combo_Index_Bands.Items.Add("Transportation")
                ' Empty strings still become entries, so they count in Items.Count and appear as
                ' blank rows at the end of the list.
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Text = "Aerospace/Defense"
            ElseIf e = "FOFs/Allocation Portfolios" Then
                Combo_Index_Bands.Items.Clear()
                Combo_Index_Bands.Items.Add("DMA_Momentum")
                Combo_Index_Bands.Items.Add("Arbitrage_Strategy")
                Combo_Index_Bands.Items.Add("LowVol_Strategy")
                Combo_Index_Bands.Items.Add("HighVol_Strategy")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")
                Combo_Index_Bands.Items.Add("")

                ' Unlike the other branches, the preselected entry here is the last named strategy
                ' rather than the first item added.
                Combo_Index_Bands.Text = "HighVol_Strategy"
            End If

        Catch ex As Exception
            ' The exception is logged and not rethrown, so the caller continues with whatever
            ' items were added before the failure.
            fct_Log_Error("Create_Listxyz : " & ex.Message & " " & ex.ToString)
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Fills Combo_WorstOf_Bands through a Select Case on argpv_ClasseActif. Select Case runs only
    ''' the first Case whose value equals the argument, and a value that matches no Case leaves the
    ''' combo empty.
    ''' </summary>
    Private Sub Creer_Liste_Item_pays(ByVal argpv_ClasseActif As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("fr-FR", True)
        Try

            ' The combo is cleared before the branch is chosen, so the items from any previous
            ' call never carry over.
            Combo_WorstOf_Bands.Items.Clear()
            Select Case argpv_ClasseActif
                Case ""
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                Case ""
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                Case ""
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                Case ""
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                Case ""
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                Case ""
                    Combo_WorstOf_Bands.Items.Add("")
                Case ""
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
                Case ""
                    Combo_WorstOf_Bands.Items.Add("")
                    Combo_WorstOf_Bands.Items.Add("")
            End Select
        Catch ex As Exception
            ' This is the same message prefix the other builders use, so a log entry does not by
            ' itself show which list failed.
            fct_Log_Error("Create_Listxyz : " & ex.Message & " " & ex.ToString)
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Copies the non-empty slots of ISO_AssetClass, from index 0 through 500 inclusive (501
    ''' slots), into Combo_Fund_Bands in array order. For example, if slots 0 and 2 hold text and
    ''' slot 1 is empty, the combo gets two items. It then calls Initialiser_Liste_Bands.
    ''' </summary>
    Private Sub ListereMissingCurrency()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("fr-FR", True)
        Dim Ad As Integer = 0

        Try
            Combo_Fund_Bands.Items.Clear()

            ' ISO_AssetClass must have an index of at least 500. If it is shorter, the
            ' IndexOutOfRangeException is caught and logged, the combo keeps the items added so
            ' far, and Initialiser_Liste_Bands is not reached.
            For Ad = 0 To 500

                If ISO_AssetClass(Ad) <> String.Empty Then
                    'Adding Elements to combox list
                    Combo_Fund_Bands.Items.Add(ISO_AssetClass(Ad))
                End If
            Next Ad
            ' Initialiser_Liste_Bands is called only after the whole loop completes without an
            ' exception, so it runs once the combo holds its full list.
            Initialiser_Liste_Bands()

            ' Exit Sub leaves through the Finally block, which is empty, so returning here has the
            ' same effect as falling through to End Sub.
            Exit Sub
        Catch ex As Exception
            fct_Log_Error("Create_Listxyz : " & ex.Message & " " & ex.ToString)
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Copies the non-empty entries of Liste_Codes_Bands from index 1 through 40 into
    ''' Combo_Edit_Bands_Codes, so index 0 is never read. There is no Try here, so an exception,
    ''' such as one from an array with fewer than 41 slots, reaches the caller instead of being
    ''' logged.
    ''' </summary>
    Private Sub Creer_Liste_Codes()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("fr-FR", True)
        Combo_Edit_Bands_Codes.Items.Clear()
        Dim Ad As Integer = 0
        For Ad = 1 To 40
            If Liste_Codes_Bands(Ad) <> String.Empty Then
                Combo_Edit_Bands_Codes.Items.Add(Liste_Codes_Bands(Ad))
            End If
        Next Ad
    End Sub

#End Region

    ''' <summary>
    ''' Shows the fund combo and collapses the other two. Collapsed, unlike Hidden, takes no layout
    ''' space, so only the visible combo occupies room in the control.
    ''' </summary>
    Private Sub Btn_AddFund_Bands(ByVal sender As Object, ByVal e As RoutedEventArgs)

        Combo_Fund_Bands.Visibility = Visibility.Visible
        Combo_Index_Bands.Visibility = Visibility.Collapsed
        Combo_WorstOf_Bands.Visibility = Visibility.Collapsed

    End Sub
    ''' <summary>
    ''' Shows the index combo, whose items come from Creer_Liste_xyz, and collapses the fund and
    ''' worst-of combos.
    ''' </summary>
    Private Sub Btn_AddIndex_Bands(ByVal sender As Object, ByVal e As RoutedEventArgs)

        Combo_Fund_Bands.Visibility = Visibility.Collapsed
        Combo_Index_Bands.Visibility = Visibility.Visible
        Combo_WorstOf_Bands.Visibility = Visibility.Collapsed

    End Sub
    ''' <summary>
    ''' Shows Combo_WorstOf_Bands, which Creer_Liste_Item_pays fills, and collapses the fund and
    ''' index combos.
    ''' </summary>
    Private Sub Btn_AddBasket_Bands(ByVal sender As Object, ByVal e As RoutedEventArgs)

        Combo_Fund_Bands.Visibility = Visibility.Collapsed
        Combo_Index_Bands.Visibility = Visibility.Collapsed
        Combo_WorstOf_Bands.Visibility = Visibility.Visible

    End Sub

End Class

End Namespace
