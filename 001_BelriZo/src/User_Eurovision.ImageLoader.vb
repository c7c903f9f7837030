' Reveals a voter's point awards one slot per call: it fills the next empty country label, writes
' the point value beside it, adds those points to the matching entry's score and shows that
' country's flag. The slots go in the order 1, 2, 3, 4, 5, 6, 7, 8, 10 and 12 points, and which
' one is next is read from which labels are still empty. The state is shared through Owner's label
' and image controls, its _votedCountries, _countryNames and _entryScores arrays, and GameState's
' country_name and country_img tables. The 12-point slot ends the voter's turn by resetting the
' tick count, advancing _currentIndex and switching the two timers.
Imports System.Net.Mail
Imports MySql.Data.MySqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports Xceed.Wpf.Toolkit
Imports System.Data
Imports System.Drawing.Text
Imports System.Data.OleDb
Imports System.Text
Imports System.Drawing.Drawing2D
Imports System.Windows.Media.Effects

Partial Public NotInheritable Class User_Eurovision
    Inherits UserControl

    ''' <summary>
    ''' Nested helper that works only through its Owner reference and holds no copies of the owner's
    ''' data.
    ''' </summary>
    Friend NotInheritable Class ImageLoader
        ''' <summary>
        ''' Per-call guard. LoadImages does nothing unless this is False, and sets it True once it
        ''' has filled one slot. The caller must reset it to False before each reveal.
        ''' </summary>
        Public IsLoaded As Boolean
        ''' <summary>
        ''' Control whose labels, images, arrays and timers every block reads and writes. It must be
        ''' set before LoadImages runs, because each branch uses it.
        ''' </summary>
        Public Owner As User_Eurovision

        ''' <summary>
        ''' Fills exactly one slot per call: the first one, from 1 point up to 12, whose country
        ''' label is empty. For example, if the 1, 2 and 3 point labels hold names and the 4-point
        ''' label is empty, only the 4-point block runs. Every later block is then skipped because
        ''' IsLoaded is already True.
        ''' </summary>
        Public Sub LoadImages()
            Dim entryIndex As Integer = 0
            Dim countryIndex As Integer = 0
            ' Each slot gets its own BitmapImage. A BitmapImage's UriSource can only be set
            ' between one BeginInit and EndInit pair, so one object cannot be reused for several
            ' flags.
            Dim bi1 As New BitmapImage
            Dim bi18 As New BitmapImage
            Dim bi16 As New BitmapImage
            Dim bi14 As New BitmapImage
            Dim bi12 As New BitmapImage
            Dim bi10 As New BitmapImage
            Dim bi8 As New BitmapImage
            Dim bi6 As New BitmapImage
            Dim bi4 As New BitmapImage
            Dim bi2 As New BitmapImage
            ' The loop only lasts until a block sets IsLoaded. In the normal case one pass is
            ' enough, because the first empty label's block sets it.
            Do While IsLoaded = False
                ' The empty-label test is the only record of progress. A slot counts as done once
                ' its label shows a country name. If the voted country is itself empty, the label
                ' stays empty, so the next call takes this slot again.
                If CStr(Owner.LabelControl24.Content) = String.Empty And Not IsLoaded = True Then
                    ' _votedCountries runs the other way from the points. Index 9 gets 1 point, index
                    ' 8 gets 2, down to index 1 with 10 and index 0 with 12.
                    Owner.LabelControl24.Content = Owner._votedCountries(9)
                    ' This label shows the point value and is separate from the country-name label
                    ' that is tested above.
                    Owner.OnePointLabel.Content = 1

                    ' Exact-name search over the 47 entries (indices 0 to 46). The first match
                    ' gets the points and the search stops. A country that is not in _countryNames
                    ' gets no score, but its name and flag are still shown.
                    For entryIndex = 0 To 46
                        If Owner._countryNames(entryIndex) = Owner._votedCountries(9) Then Owner._entryScores(entryIndex) += 1 : Exit For
                    Next

                    ' Flag lookup in GameState's country table over indices 0 to 200. This lookup
                    ' is separate from the score search, so a country can have a flag without
                    ' having an entry, or the other way round.
                    For countryIndex = 0 To 200
                        ' Both sides are put in proper case before the comparison, so names that
                        ' differ only in letter case still match. For example, "united kingdom"
                        ' and "United Kingdom" both become "United Kingdom".
                        If StrConv(GameState.country_name(countryIndex), VbStrConv.ProperCase) = StrConv(Owner._votedCountries(9), VbStrConv.ProperCase) Then
                            ' If the voted country is empty and also matches an empty table name,
                            ' the search stops here without loading an image. The slot then keeps
                            ' whatever flag it already had.
                            If Owner._votedCountries(9) = vbNullString Then Exit For
                            bi2.BeginInit()
                            ' The absolute path is the application's base directory, then a fixed
                            ' decoded folder part, then the matched country's image file name from
                            ' country_img. It uses the same index as the name that matched.
                            bi2.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & GameState.country_img(countryIndex), UriKind.Absolute)
                            bi2.EndInit()
                            ' Fill stretches the flag to the control's size and ignores its aspect
                            ' ratio, so flags of different proportions take up the same box.
                            Owner.OnePointFlagImage.Stretch = Media.Stretch.Fill
                            Owner.OnePointFlagImage.Source = bi2
                            Owner.OnePointFlagImage.ToolTip = Owner._votedCountries(9)
                            Exit For
                        End If
                    Next
                    ' Marks the call as done, so every later block's condition is false and the Do
                    ' loop ends after this pass.
                    IsLoaded = True
                End If
                ' Same steps as the 1-point slot, with 2 points for _votedCountries(8) in its own
                ' controls. Each later block does the same with one index lower and the next point
                ' value.
                If CStr(Owner.LabelControl21.Content) = String.Empty And Not IsLoaded = True Then
                    Owner.LabelControl21.Content = Owner._votedCountries(8)
                    Owner.LabelControl29.Content = 2

                    For entryIndex = 0 To 46
                        If Owner._countryNames(entryIndex) = Owner._votedCountries(8) Then Owner._entryScores(entryIndex) += 2 : Exit For
                    Next

                    For countryIndex = 0 To 200
                        If StrConv(GameState.country_name(countryIndex), VbStrConv.ProperCase) = StrConv(Owner._votedCountries(8), VbStrConv.ProperCase) Then
                            If Owner._votedCountries(8) = vbNullString Then Exit For
                            bi4.BeginInit()
                            bi4.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & GameState.country_img(countryIndex), UriKind.Absolute)
                            bi4.EndInit()
                            Owner.ImageControl20.Stretch = Media.Stretch.Fill
                            Owner.ImageControl20.Source = bi4
                            Owner.ImageControl20.ToolTip = Owner._votedCountries(8)
                            Exit For
                        End If
                    Next
                    IsLoaded = True
                End If

                ' 3 points for _votedCountries(7).
                If CStr(Owner.LabelControl18.Content) = String.Empty And Not IsLoaded = True Then
                    Owner.LabelControl18.Content = Owner._votedCountries(7)
                    Owner.LabelControl28.Content = 3

                    For entryIndex = 0 To 46
                        If Owner._countryNames(entryIndex) = Owner._votedCountries(7) Then Owner._entryScores(entryIndex) += 3 : Exit For
                    Next

                    For countryIndex = 0 To 200
                        If StrConv(GameState.country_name(countryIndex), VbStrConv.ProperCase) = StrConv(Owner._votedCountries(7), VbStrConv.ProperCase) Then
                            If Owner._votedCountries(7) = vbNullString Then Exit For
                            bi6.BeginInit()
                            bi6.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & GameState.country_img(countryIndex), UriKind.Absolute)
                            bi6.EndInit()
                            Owner.ImageControl17.Stretch = Media.Stretch.Fill
                            Owner.ImageControl17.Source = bi6
                            Owner.ImageControl17.ToolTip = Owner._votedCountries(7)
                            Exit For
                        End If
                    Next
                    IsLoaded = True
                End If
                ' 4 points for _votedCountries(6).
                If CStr(Owner.LabelControl15.Content) = String.Empty And Not IsLoaded = True Then
                    Owner.LabelControl15.Content = Owner._votedCountries(6)
                    Owner.LabelControl27.Content = 4

                    For entryIndex = 0 To 46
                        If Owner._countryNames(entryIndex) = Owner._votedCountries(6) Then Owner._entryScores(entryIndex) += 4 : Exit For
                    Next

                    For countryIndex = 0 To 200
                        If StrConv(GameState.country_name(countryIndex), VbStrConv.ProperCase) = StrConv(Owner._votedCountries(6), VbStrConv.ProperCase) Then
                            If Owner._votedCountries(6) = vbNullString Then Exit For
                            bi8.BeginInit()
                            bi8.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & GameState.country_img(countryIndex), UriKind.Absolute)
                            bi8.EndInit()
                            Owner.ImageControl14.Stretch = Media.Stretch.Fill
                            Owner.ImageControl14.Source = bi8
                            Owner.ImageControl14.ToolTip = Owner._votedCountries(6)
                            Exit For
                        End If
                    Next
                    IsLoaded = True
                End If
                ' 5 points for _votedCountries(5).
                If CStr(Owner.LabelControl12.Content) = String.Empty And Not IsLoaded = True Then
                    Owner.LabelControl12.Content = Owner._votedCountries(5)
                    Owner.LabelControl26.Content = 5

                    For entryIndex = 0 To 46
                        If Owner._countryNames(entryIndex) = Owner._votedCountries(5) Then Owner._entryScores(entryIndex) += 5 : Exit For
                    Next

                    For countryIndex = 0 To 200
                        If StrConv(GameState.country_name(countryIndex), VbStrConv.ProperCase) = StrConv(Owner._votedCountries(5), VbStrConv.ProperCase) Then
                            If Owner._votedCountries(5) = vbNullString Then Exit For
                            bi10.BeginInit()
                            bi10.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & GameState.country_img(countryIndex), UriKind.Absolute)
                            bi10.EndInit()
                            Owner.ImageControl11.Stretch = Media.Stretch.Fill
                            Owner.ImageControl11.Source = bi10
                            Owner.ImageControl11.ToolTip = Owner._votedCountries(5)
                            Exit For
                        End If
                    Next
                    IsLoaded = True
                End If
                ' 6 points for _votedCountries(4).
                If CStr(Owner.LabelControl04.Content) = String.Empty And Not IsLoaded = True Then
                    Owner.LabelControl04.Content = Owner._votedCountries(4)
                    Owner.LabelControl10.Content = 6

                    For entryIndex = 0 To 46
                        If Owner._countryNames(entryIndex) = Owner._votedCountries(4) Then Owner._entryScores(entryIndex) += 6 : Exit For
                    Next
                    For countryIndex = 0 To 200
                        If StrConv(GameState.country_name(countryIndex), VbStrConv.ProperCase) = StrConv(Owner._votedCountries(4), VbStrConv.ProperCase) Then
                            If Owner._votedCountries(4) = vbNullString Then Exit For
                            bi12.BeginInit()
                            bi12.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & GameState.country_img(countryIndex), UriKind.Absolute)
                            bi12.EndInit()
                            Owner.ImageControl03.Stretch = Media.Stretch.Fill
                            Owner.ImageControl03.Source = bi12
                            Owner.ImageControl03.ToolTip = Owner._votedCountries(4)
                            Exit For
                        End If
                    Next
                    IsLoaded = True
                End If
                ' 7 points for _votedCountries(3).
                If CStr(Owner.SevenPointCountryLabel.Content) = String.Empty And Not IsLoaded = True Then
                    Owner.SevenPointCountryLabel.Content = Owner._votedCountries(3)
                    Owner.LabelControl09.Content = 7

                    For entryIndex = 0 To 46
                        If Owner._countryNames(entryIndex) = Owner._votedCountries(3) Then Owner._entryScores(entryIndex) += 7 : Exit For
                    Next
                    For countryIndex = 0 To 200
                        If StrConv(GameState.country_name(countryIndex), VbStrConv.ProperCase) = StrConv(Owner._votedCountries(3), VbStrConv.ProperCase) Then
                            If Owner._votedCountries(3) = vbNullString Then Exit For
                            bi14.BeginInit()
                            bi14.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & GameState.country_img(countryIndex), UriKind.Absolute)
                            bi14.EndInit()
                            Owner.BannerImage.Stretch = Media.Stretch.Fill
                            Owner.BannerImage.Source = bi14
                            Owner.BannerImage.ToolTip = Owner._votedCountries(3)
                            Exit For
                        End If
                    Next
                    IsLoaded = True
                End If
                ' 8 points for _votedCountries(2).
                If CStr(Owner.HeaderLabel.Content) = String.Empty And Not IsLoaded = True Then
                    Owner.HeaderLabel.Content = Owner._votedCountries(2)
                    Owner.LabelControl08.Content = 8

                    For entryIndex = 0 To 46
                        If Owner._countryNames(entryIndex) = Owner._votedCountries(2) Then Owner._entryScores(entryIndex) += 8 : Exit For
                    Next

                    For countryIndex = 0 To 200
                        If StrConv(GameState.country_name(countryIndex), VbStrConv.ProperCase) = StrConv(Owner._votedCountries(2), VbStrConv.ProperCase) Then
                            If Owner._votedCountries(2) = vbNullString Then Exit For
                            bi16.BeginInit()
                            bi16.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & GameState.country_img(countryIndex), UriKind.Absolute)
                            bi16.EndInit()
                            Owner.ThumbnailImage.Stretch = Media.Stretch.Fill
                            Owner.ThumbnailImage.Source = bi16
                            Owner.ThumbnailImage.ToolTip = Owner._votedCountries(2)
                            Exit For
                        End If
                    Next
                    IsLoaded = True
                End If
                ' 10 points for _votedCountries(1). The value jumps from 8 to 10 here, and there
                ' is no 9-point slot.
                If CStr(Owner.TotalLabel.Content) = String.Empty And Not IsLoaded = True Then
                    Owner.TotalLabel.Content = Owner._votedCountries(1)
                    Owner.LabelControl07.Content = 10

                    For entryIndex = 0 To 46
                        If Owner._countryNames(entryIndex) = Owner._votedCountries(1) Then Owner._entryScores(entryIndex) += 10 : Exit For
                    Next
                    For countryIndex = 0 To 200
                        If StrConv(GameState.country_name(countryIndex), VbStrConv.ProperCase) = StrConv(Owner._votedCountries(1), VbStrConv.ProperCase) Then
                            If Owner._votedCountries(1) = vbNullString Then Exit For
                            bi18.BeginInit()
                            bi18.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & GameState.country_img(countryIndex), UriKind.Absolute)
                            bi18.EndInit()
                            Owner.SecondaryImage.Stretch = Media.Stretch.Fill
                            Owner.SecondaryImage.Source = bi18
                            Owner.SecondaryImage.ToolTip = Owner._votedCountries(1)
                            Exit For
                        End If
                    Next
                    IsLoaded = True
                End If
                ' Last slot: 12 points for _votedCountries(0). Only this block also closes the
                ' voter's turn, so the turn moves on only after all ten awards have been shown.
                If CStr(Owner.PointsLabel.Content) = String.Empty And Not IsLoaded = True Then
                    Owner.PointsLabel.Content = Owner._votedCountries(0)
                    Owner.LabelControl06.Content = 12

                    For entryIndex = 0 To 46
                        If Owner._countryNames(entryIndex) = Owner._votedCountries(0) Then Owner._entryScores(entryIndex) += 12 : Exit For
                    Next
                    For countryIndex = 0 To 200
                        If StrConv(GameState.country_name(countryIndex), VbStrConv.ProperCase) = StrConv(Owner._votedCountries(0), VbStrConv.ProperCase) Then
                            If Owner._votedCountries(0) = vbNullString Then Exit For
                            bi1.BeginInit()
                            bi1.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203311618) & GameState.country_img(countryIndex), UriKind.Absolute)
                            bi1.EndInit()
                            Owner.PreviewImage.Stretch = Media.Stretch.Fill
                            Owner.PreviewImage.Source = bi1
                            Owner.PreviewImage.ToolTip = Owner._votedCountries(0)
                            Exit For
                        End If
                    Next
                    IsLoaded = True
                    ' _elapsedTicks goes back to 0 at the end of each voter's run, so the next
                    ' voter's announcement tick runs.
                    Owner._elapsedTicks = 0
                    ' _currentIndex counts voters from 0. While it is 46 or less, another voter
                    ' follows. For example, at 46 the results are shown, the index becomes 47 and
                    ' the hint timer starts again. On the next 12-point reveal, 47 takes the Else
                    ' branch and the cycle ends.
                    If Owner._currentIndex <= 46 Then
                        ' The results are refreshed before the index moves, so they include the
                        ' points just added to _entryScores.
                        Owner.ShowResults()
                        Owner._currentIndex += 1
                        ' The hint timer restarts to lead into the next voter, and the countdown
                        ' timer is stopped so it does not run on into that voter's reveals.
                        Owner._hintTimer.Start()
                        Owner._countdownTimer.Stop()
                    Else
                        Owner.ShowResults()
                        Owner._hintTimer.Stop()
                        Owner._countdownTimer.Stop()
                    End If
                End If
            Loop
        End Sub
    End Class
End Class
