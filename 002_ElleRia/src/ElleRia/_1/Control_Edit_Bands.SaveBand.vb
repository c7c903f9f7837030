' Adds a new band to the shared band tables held in Global.W when the user confirms the band
' editor. The handler has two outcomes. If the chosen band name already exists, it passes that
' slot to UpdateBand. Otherwise the mode in carlaw decides how many text boxes (two to five) must
' name an entry in the lb/lep/low/lopp arrays, and which low value each entry must carry. Only
' when every box finds a match and all required combo boxes have a selection does it fill the
' first free band slot, mark each matched entry as taken through lopp and its sibling arrays, and
' call Ru.
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Win32
Imports System.Windows.Markup
Imports System.Windows.Media.Animation
Imports System.Windows.Resources
Imports System.Windows.Threading
Imports System.Security.Cryptography
Imports Xceed.Wpf.Toolkit

Namespace ElleRia._1
Partial Public NotInheritable Class Control_Edit_Bands
    Inherits UserControl


    ''' <summary>
    ''' Click handler for the confirm button. It reads the editor controls and writes into Global.W,
    ''' and its only output is those writes plus message boxes. Any exception is logged and ends the
    ''' click quietly.
    ''' </summary>
    Private Sub ok_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)

        Dim I As Integer = 0
        Dim K As Integer = 0
        ' Band_Index becomes the number of text boxes the current mode requires: 2, 3, 4 or 5.
        ' After the save it sets how many of the marking loops run. It stays 0 when carlaw has no
        ' handled index, so nothing is validated and nothing is saved.
        Dim Show_Error As Boolean = False, Band_Index As Integer = 0
        Dim IsDynamicCont As Boolean = False
        Dim Level_Missing As Boolean = False

        Try
            ' A selected name that already occupies one of slots 0–500 is an edit, not an
            ' addition. UpdateBand takes that slot, and none of the checks or writes below run.
            For I = 0 To 500
                If classi.SelectedItem IsNot Nothing AndAlso Global.W.bandn(I) = classi.SelectedItem Then
                    UpdateBand(I)
                    Exit Sub
                End If
            Next I

            ' Mode 0 needs four boxes. Each box must match an entry that has the low value listed
            ' for its position and is not yet claimed, meaning lopp is False. Band_Index 4 later
            ' marks term7, term8, trem9 and containerEdit.
            If carlaw.SelectedIndex = 0 Then
                Band_Index = 4
                ' An empty required box ends the click with pass_error before any save. Scans
                ' already finished for earlier boxes are discarded because all results live only
                ' in locals.
                If term7.Text <> String.Empty Then
                    K = 0
                    Do
                        ' An entry's full name is lb(K), then wst7, then lep(K). For example,
                        ' term7 matches entry 5 only if its text equals lb(5) & wst7 & lep(5)
                        ' exactly, and low(5) equals bandhigh.
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term7.Text AndAlso (Global.W.low(K) = bandhigh And Not Global.W.lopp(K)) Then
                            ' Show_Error becomes True when a match is found, and the save below
                            ' runs only while it is True. A box that matches no entry blocks the
                            ' save, even when the other boxes matched.
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        ' The counter is tested after the increment, so entries 0 through 3000
                        ' (3001 in all) are examined. lb, lep, low and lopp must hold at least
                        ' that many elements, or the read throws and ends in the Catch.
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If term8.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term8.Text AndAlso (Global.W.low(K) = bandlow And Not Global.W.lopp(K)) Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If trem9.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = trem9.Text AndAlso (Global.W.low(K) = bandhighWL And Not Global.W.lopp(K)) Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If containerEdit.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = containerEdit.Text AndAlso (Global.W.low(K) = bandClosePos And Not Global.W.lopp(K)) Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

            ElseIf carlaw.SelectedIndex = 1 Then
                ' Modes 1 and 2 need three boxes. They do not test lopp, so an entry already
                ' claimed by another band still counts as a match here.
                Band_Index = 3
                If term7.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term7.Text AndAlso Global.W.low(K) = bandhigh Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If term8.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term8.Text AndAlso Global.W.low(K) = bandlow Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If trem9.Text <> String.Empty Then
                    K = 0
                    Do
                        ' In mode 1 the third box must match a bandClosePos entry. Mode 2 uses
                        ' bandhighWL in the same position, and that is the only difference between
                        ' the two modes.
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = trem9.Text AndAlso Global.W.low(K) = bandClosePos Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

            ElseIf carlaw.SelectedIndex = 2 Then
                ' Mode 2 uses Band_Index 3, like mode 1, so containerEdit and rema1 are neither
                ' checked nor marked later, whatever they hold.
                Band_Index = 3
                If term7.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term7.Text AndAlso Global.W.low(K) = bandhigh Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If term8.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term8.Text AndAlso Global.W.low(K) = bandlow Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If trem9.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = trem9.Text AndAlso Global.W.low(K) = bandhighWL Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
            ElseIf carlaw.SelectedIndex = 3 Then
                ' Mode 3 needs only term7 and term8, and both must be unclaimed entries whose low
                ' is bWS.
                Band_Index = 2
                If term7.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term7.Text AndAlso (Global.W.low(K) = bWS And Not Global.W.lopp(K)) Then

                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If term8.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term8.Text AndAlso (Global.W.low(K) = bWS And Not Global.W.lopp(K)) Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
            ElseIf carlaw.SelectedIndex = 4 Then
                Band_Index = 2
                If term7.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term7.Text AndAlso (Global.W.low(K) = bWS And Not Global.W.lopp(K)) Then

                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If term8.Text <> String.Empty Then
                    K = 0
                    Do
                        ' In mode 4 the second box must match an unclaimed bandhigh entry, while
                        ' the first still needs bWS.
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term8.Text AndAlso (Global.W.low(K) = bandhigh And Not Global.W.lopp(K)) Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
                ' Modes 4 and 5 stop with NoSelec5 when wl6 has no selection. CStr of a missing
                ' item compares equal to String.Empty in Visual Basic, so Nothing takes this
                ' branch too.
                If CStr(wl6.SelectedItem) <> String.Empty Then
                Else
                    MsgBox(NoSelec5)
                    Exit Sub
                End If
            ElseIf carlaw.SelectedIndex = 5 Then
                ' Mode 5 needs all five boxes, and each must match an unclaimed entry whose low is
                ' bandhigh. Band_Index 5 makes every marking loop below run.
                Band_Index = 5
                If term7.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term7.Text AndAlso (Global.W.low(K) = bandhigh And Not Global.W.lopp(K)) Then

                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If term8.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term8.Text AndAlso (Global.W.low(K) = bandhigh And Not Global.W.lopp(K)) Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
                If trem9.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = trem9.Text AndAlso (Global.W.low(K) = bandhigh And Not Global.W.lopp(K)) Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
                If containerEdit.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = containerEdit.Text AndAlso (Global.W.low(K) = bandhigh And Not Global.W.lopp(K)) Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
                If rema1.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = rema1.Text AndAlso (Global.W.low(K) = bandhigh And Not Global.W.lopp(K)) Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
                If CStr(wl6.SelectedItem) <> String.Empty Then
                Else
                    MsgBox(NoSelec5)
                    Exit Sub
                End If

            ElseIf carlaw.SelectedIndex = 6 Then
                ' Modes 6 and 7 need five boxes without the lopp test. Their low values follow the
                ' order bandhigh, bandlow, bandhighWL, bandClosePos, then a fifth value.
                Band_Index = 5
                If term7.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term7.Text AndAlso Global.W.low(K) = bandhigh Then

                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If term8.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term8.Text AndAlso Global.W.low(K) = bandlow Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
                If trem9.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = trem9.Text AndAlso Global.W.low(K) = bandhighWL Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
                If containerEdit.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = containerEdit.Text AndAlso Global.W.low(K) = bandClosePos Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
                If rema1.Text <> String.Empty Then
                    K = 0
                    Do
                        ' In mode 6 the fifth box must match a bandlow entry, the same low value
                        ' required of term8.
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = rema1.Text AndAlso Global.W.low(K) = bandlow Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
            ElseIf carlaw.SelectedIndex = 7 Then
                ' Mode 7 is identical to mode 6 except for the fifth box, which is checked against
                ' bandlowWL.
                Band_Index = 5
                If term7.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term7.Text AndAlso Global.W.low(K) = bandhigh Then

                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

                If term8.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = term8.Text AndAlso Global.W.low(K) = bandlow Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
                If trem9.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = trem9.Text AndAlso Global.W.low(K) = bandhighWL Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
                If containerEdit.Text <> String.Empty Then
                    K = 0
                    Do
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = containerEdit.Text AndAlso Global.W.low(K) = bandClosePos Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If
                If rema1.Text <> String.Empty Then
                    K = 0
                    Do
                        ' Last box of mode 7. After this scan, Show_Error is True if any box
                        ' matched, and Level_Missing is True if any box did not.
                        If Global.W.lb(K) + wst7 + Global.W.lep(K) = rema1.Text AndAlso Global.W.low(K) = bandlowWL Then
                            Show_Error = True
                            Exit Do
                        End If
                        K += 1
                        If K > 3000 Then Level_Missing = True : Exit Do
                    Loop
                Else
                    MsgBox(pass_error)
                    Exit Sub
                End If

            End If

            ' A single failed scan cancels the save, even though Show_Error may have been set by a
            ' different box's match.
            If Level_Missing Then Show_Error = False

            ' The four selection checks below do not exit. Each missing selection shows its own
            ' message, so the user can see several boxes in one click before the save is refused.
            If CStr(classi.SelectedItem) = String.Empty Then
                MsgBox(BC5)
                Show_Error = False
            End If

            If CStr(carlaw1.SelectedItem) = String.Empty Then
                MsgBox(BC7)
                Show_Error = False
            End If

            If CStr(carlaw.SelectedItem) = String.Empty Then
                MsgBox(BC6)
                Show_Error = False
            End If

            ' wl6 is required in every mode here, so modes 4 and 5 check it twice, with different
            ' messages.
            If CStr(wl6.SelectedItem) = String.Empty Then
                MsgBox(BC4)
                Show_Error = False
            End If

            ' Reached with Show_Error True only when every required box matched and classi,
            ' carlaw1, carlaw and wl6 all have a selection.
            If Show_Error Then
                For I = 0 To 500
                    ' Takes the lowest slot from 0 to 500 whose name is empty; an unset Nothing
                    ' element also compares equal to String.Empty. When no slot is free, the loop
                    ' ends without saving anything and without a message.
                    If Global.W.bandn(I) = String.Empty Then

                        Global.W.bandn(I) = classi.Text

                        ' Selection indexes 0 to 3 map to fixed type strings. Any other index
                        ' leaves bandt at the slot's previous value.
                        Select Case classi.SelectedIndex
                            Case 0
                                Global.W.bandt(I) = rep41
                            Case 1
                                Global.W.bandt(I) = rep42
                            Case 2
                                Global.W.bandt(I) = w34
                            Case 3
                                Global.W.bandt(I) = rep43
                        End Select

                        Global.W.bandstl(I) = wl6.SelectedItem.ToString
                        Global.W.hise(I) = wl6.Text
                        ' Box texts are stored as typed, without trimming. term7 goes into both
                        ' lowe and tkw1, and boxes the mode does not require are copied as well,
                        ' even when empty.
                        Global.W.lowe(I) = term7.Text
                        Global.W.tpwl(I) = term8.Text
                        Global.W.rowla(I) = trem9.Text
                        Global.W.dowla(I) = containerEdit.Text
                        Global.W.lown(I) = rema1.Text
                        Global.W.bandwl(I) = term7wl.Text
                        Global.W.additionalwl(I) = term8wl.Text
                        Global.W.thirdwl(I) = term9wl.Text
                        ' Stores the mode's display text, not its index. Code that rebuilds the
                        ' mode from dynac has to compare against the carlaw item text.
                        Global.W.dynac(I) = carlaw.SelectedItem.ToString
                        Global.W.stylg(I) = True
                        Global.W.maxpth(I) = term3.Text
                        Global.W.minpth(I) = term4.Text
                        Global.W.maxpw(I) = container43.Text
                        Global.W.tkw1(I) = term7.Text
                        Global.W.bandww(I) = term13.Text
                        Global.W.slowe(I) = term14.Text
                        Global.W.llowe(I) = term15.Text
                        Global.W.lowwl(I) = term16.Text
                        Global.W.bandsp(I) = term17.Text
                        Global.W.stylv(I) = wl6.Text
                        ' bandlb records whether a class selection existed, and bandncl stores its
                        ' text or an empty string.
                        If classi.SelectedIndex <> -1 Then
                            Global.W.bandncl(I) = CType((classi.SelectedItem), String)
                            Global.W.bandlb(I) = True
                        ElseIf classi.SelectedIndex = -1 Then

                            Global.W.bandncl(I) = String.Empty
                            Global.W.bandlb(I) = False
                        End If

                        ' Colour and font-size texts are stored as typed, with no parsing or range
                        ' check.
                        Global.W.clrbl(I) = wl600.Text
                        Global.W.clrbt(I) = containerFontSize.Text

                        ' IsChecked is a nullable Boolean. When it is Nothing, neither branch runs
                        ' and lowft keeps whatever the slot held before; the same applies to lowb
                        ' below.
                        If content4.IsChecked = True Then
                            Global.W.lowft(I) = True
                        ElseIf content4.IsChecked = False Then
                            Global.W.lowft(I) = False
                        End If

                        If pos4.IsChecked = True Then
                            Global.W.lowb(I) = True
                        ElseIf pos4.IsChecked = False Then
                            Global.W.lowb(I) = False
                        End If
                        ' bandcnt stores the number of boxes this band uses, so code that reads
                        ' the band knows how many of its linked entries are meaningful.
                        Global.W.bandcnt(I) = Band_Index
                        ' Claims the entry named by term7 and copies the band's settings onto it.
                        ' Later saves in modes 0, 3, 4 and 5 will then reject that entry because
                        ' lopp is True.
                        Dim K9 As Integer = 0
                        Do
                            ' This match uses the full name alone, without the low condition
                            ' applied during validation. When two entries share a name, the first
                            ' in array order is claimed, and it may not be the one validated.
                            If Global.W.lb(K9) + wst7 + Global.W.lep(K9) = term7.Text Then
                                Global.W.lopp(K9) = True
                                Global.W.cwt(K9) = classi.Text
                                Global.W.clw(K9) = term13.Text
                                Global.W.chw(K9) = term14.Text
                                Global.W.szlw(K9) = term15.Text
                                Global.W.szhw(K9) = term16.Text
                                Global.W.clrw(K9) = wl6.Text
                                ' rstw and btcw are reset to 0 on every claimed entry, whatever
                                ' values the entry held before.
                                Global.W.rstw(K9) = 0
                                Global.W.btcw(K9) = 0
                                ' nbdw and cbdw mirror the carlaw1 selection in the same way
                                ' bandncl and bandlb mirror classi. cbdw False marks the absence
                                ' of a selection.
                                If carlaw1.SelectedIndex <> -1 Then
                                    Global.W.nbdw(K9) = CType((carlaw1.SelectedItem), String)
                                    Global.W.cbdw(K9) = True
                                ElseIf carlaw1.SelectedIndex = -1 Then
                                    Global.W.nbdw(K9) = String.Empty
                                    Global.W.cbdw(K9) = False
                                End If
                                Exit Do
                            End If
                            K9 += 1
                            If K9 > 3000 Then Exit Do
                        Loop
                        ' Second claim, for term8. It always runs, because every mode requires at
                        ' least two boxes.
                        Dim K4 As Integer = 0
                        Do
                            If Global.W.lb(K4) + wst7 + Global.W.lep(K4) = term8.Text Then
                                Global.W.lopp(K4) = True
                                Global.W.cwt(K4) = classi.Text
                                Global.W.clw(K4) = term13.Text
                                Global.W.chw(K4) = term14.Text
                                Global.W.szlw(K4) = term15.Text
                                Global.W.szhw(K4) = term16.Text
                                Global.W.clrw(K4) = wl6.Text
                                Global.W.rstw(K4) = 0
                                Global.W.btcw(K4) = 0
                                If carlaw1.SelectedIndex <> -1 Then
                                    Global.W.nbdw(K4) = CType((carlaw1.SelectedItem), String)
                                    Global.W.cbdw(K4) = True
                                ElseIf carlaw1.SelectedIndex = -1 Then
                                    Global.W.nbdw(K4) = String.Empty
                                    Global.W.cbdw(K4) = False
                                End If
                                Exit Do
                            End If
                            K4 += 1
                            If K4 > 3000 Then Exit Do
                        Loop
                        ' Runs for modes 0, 1, 2, 5, 6 and 7. Modes 3 and 4 (Band_Index 2) leave
                        ' any entry named in trem9 untouched.
                        If Band_Index >= 3 Then
                            Dim K3 As Integer = 0
                            Do
                                If Global.W.lb(K3) + wst7 + Global.W.lep(K3) = trem9.Text Then
                                    Global.W.lopp(K3) = True
                                    Global.W.cwt(K3) = classi.Text
                                    Global.W.clw(K3) = term13.Text
                                    Global.W.chw(K3) = term14.Text
                                    Global.W.szlw(K3) = term15.Text
                                    Global.W.szhw(K3) = term16.Text
                                    Global.W.clrw(K3) = wl6.Text
                                    Global.W.rstw(K3) = 0
                                    Global.W.btcw(K3) = 0
                                    If carlaw1.SelectedIndex <> -1 Then
                                        Global.W.nbdw(K3) = CType((carlaw1.SelectedItem), String)
                                        Global.W.cbdw(K3) = True
                                    ElseIf carlaw1.SelectedIndex = -1 Then
                                        Global.W.nbdw(K3) = String.Empty
                                        Global.W.cbdw(K3) = False
                                    End If
                                    Exit Do
                                End If
                                K3 += 1
                                If K3 > 3000 Then Exit Do
                            Loop
                        End If

                        ' Runs only for four- and five-box modes. For example, mode 0 (Band_Index
                        ' 4) claims containerEdit's entry but not rema1's.
                        If Band_Index >= 4 Then
                            Dim K2 As Integer = 0
                            Do
                                If Global.W.lb(K2) + wst7 + Global.W.lep(K2) = containerEdit.Text Then
                                    Global.W.lopp(K2) = True
                                    Global.W.cwt(K2) = classi.Text
                                    Global.W.clw(K2) = term13.Text
                                    Global.W.chw(K2) = term14.Text
                                    Global.W.szlw(K2) = term15.Text
                                    Global.W.szhw(K2) = term16.Text
                                    Global.W.clrw(K2) = wl6.Text
                                    Global.W.rstw(K2) = 0
                                    Global.W.btcw(K2) = 0
                                    If carlaw1.SelectedIndex <> -1 Then
                                        Global.W.nbdw(K2) = CType((carlaw1.SelectedItem), String)
                                        Global.W.cbdw(K2) = True
                                    ElseIf carlaw1.SelectedIndex = -1 Then
                                        Global.W.nbdw(K2) = String.Empty
                                        Global.W.cbdw(K2) = False
                                    End If
                                    Exit Do
                                End If
                                K2 += 1
                                If K2 > 3000 Then Exit Do
                            Loop
                        End If

                        ' Runs only for modes 5, 6 and 7. This fifth claim loop ends the set of
                        ' per-box writes.
                        If Band_Index >= 5 Then
                            Dim K1 As Integer = 0
                            Do
                                If Global.W.lb(K1) + wst7 + Global.W.lep(K1) = rema1.Text Then
                                    Global.W.lopp(K1) = True
                                    Global.W.cwt(K1) = classi.Text
                                    Global.W.clw(K1) = term13.Text
                                    Global.W.chw(K1) = term14.Text
                                    Global.W.szlw(K1) = term15.Text
                                    Global.W.szhw(K1) = term16.Text
                                    Global.W.clrw(K1) = wl6.Text
                                    Global.W.rstw(K1) = 0
                                    Global.W.btcw(K1) = 0
                                    If carlaw1.SelectedIndex <> -1 Then
                                        Global.W.nbdw(K1) = CType((carlaw1.SelectedItem), String)
                                        Global.W.cbdw(K1) = True
                                    ElseIf carlaw1.SelectedIndex = -1 Then
                                        Global.W.nbdw(K1) = String.Empty
                                        Global.W.cbdw(K1) = False
                                    End If
                                    Exit Do
                                End If
                                K1 += 1
                                If K1 > 3000 Then Exit Do
                            Loop
                        End If
                        ' Ru runs after every array write for the new band is finished. Selecting
                        ' the last classi item assumes the new band now appears last in that list.
                        Ru()
                        classi.SelectedIndex = classi.Items.Count - 1
                        ' Stops after one slot is filled, so a single click adds at most one band.
                        Exit For
                    End If
                Next I
            End If

        Catch ex As Exception
            ' Any exception from the scans, the slot writes or Ru is logged with its message and
            ' full text. Writes already made to Global.W stay in place, so a failure during
            ' marking can leave a band partly saved.
            WriteError("Error: General funtion- " + ex.Message + "-" + ex.ToString)
        Finally
            ' These resets touch only the handler's own locals; each click starts from fresh
            ' declarations anyway.
            I = 0
            K = 0
            Show_Error = False
            Band_Index = 0
            IsDynamicCont = False
        End Try
    End Sub

End Class
End Namespace
