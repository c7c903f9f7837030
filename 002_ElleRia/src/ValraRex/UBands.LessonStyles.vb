' Loads a stored lesson style into the editor controls when a lesson ID is picked, and records
' whether a standard brush is chosen. The selection handler finds the chosen ID in a set of
' parallel lesson arrays (indices 0 to 500) and copies that row's fields into the form. It then
' searches a second table of gradient stop rows (indices 0 to 3000), keyed by the same ID, to fill
' the stop offsets. A per-row type number picks one of three gradient layouts, showing four, three
' or two stop rows, and the matching cGradientType item. The brush handlers keep StandardBrushName
' and cStandardBrushCheck in step with each other.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Globalization
Imports System.Threading

Namespace ValraRex
Partial Public NotInheritable Class UBands
    Inherits UserControl

#Disable Warning IDE1006 ' Benennungsstile
    ''' <summary>
    ''' Loads the selected lesson's stored style into the editor controls. Only the first row whose
    ''' ID equals the selection is used, and if no row matches, no control changes. Any exception is
    ''' passed to dT26960 and the handler returns. This includes an index past the end of one of the
    ''' arrays. In that case the controls keep whatever was set before the failing step.
    ''' </summary>
    Private Sub cLessonIDSelect_SelectionChanged(e As Object, [as] As SelectionChangedEventArgs)
#Enable Warning IDE1006 ' Benennungsstile
        ' Sets both the formatting culture and the UI culture of the current thread, and they stay
        ' in effect after the handler returns. Passing True lets the user's system overrides for
        ' that culture apply.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(Temp.dT50046(), True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(Temp.dT50046(), True)
        ' cw indexes the lesson rows. cs is reused as the index for every inner search, whether
        ' over gradient stop rows or over combo box items.
        Dim cw As Integer = 0
        Dim cs As Integer = 0
        ' Starts as an empty string rather than Nothing. In VB an empty string and Nothing compare
        ' equal with =, so the later "= Nothing" tests read this starting value as "no label found
        ' yet".
        Dim SelfCheckType1 As String = String.Empty
        Try
            FillSelectionLists()
            ' Scans the fixed range 0 to 500, so every lesson array read in this loop must hold at
            ' least 501 entries. Otherwise reaching the end throws, and the Catch below takes
            ' over.
            For cw = 0 To 500 Step 1
                ' When nothing is selected the cast yields Nothing, which VB string equality
                ' treats the same as an empty string.
                If dT26600(cw) = CType(cLessonIDSelect.SelectedItem, String) Then
                    cLessonIDSelect.Text = dT26600(cw)
                    cPrimColor.Text = dT25940(cw)
                    cSecoColor.Text = dT26110(cw)
                    cExclType.Text = dT25850(cw)
                    cOrientation.Text = dT25920(cw)
                    cGradientStop1.Text = dT25930(cw)
                    cGradientStop2.Text = dT25870(cw)
                    cGradientStop3.Text = dT25890(cw)
                    cGradientStop4.Text = GradientStop4Values(cw)
                    cBorderColor.Text = BorderColorValues(cw)
                    ' dT25900 picks the gradient layout for this row. A value of 4 shows four stop
                    ' rows and selects the first gradient type, while 3 and 2 are handled further
                    ' down. Any other value leaves the gradient controls exactly as the previous
                    ' lesson left them.
                    If dT25900(cw) = 4 Then
                        cGradientType.SelectedItem = cGradientType.Items(0)
                        cGradientColor1Text.Content = Temp.dT50111()
                        cGradientColor1Text.Visibility = Visibility.Visible
                        cGradientColor1Offset.Visibility = Visibility.Visible
                        cGradientStop1.Visibility = Visibility.Visible
                        ' Each offset box is cleared before the lookups below. That way a stop
                        ' with no row in the stop table shows empty instead of keeping the
                        ' previous lesson's text.
                        cGradientColor1Offset.Text = String.Empty
                        cGradientColor2Text.Content = Temp.dT50072()
                        cGradientColor2Text.Visibility = Visibility.Visible
                        cGradientColor2Offset.Visibility = Visibility.Visible
                        cGradientColor2Offset.Text = String.Empty
                        cGradientStop2.Visibility = Visibility.Visible
                        cGradientColor3Text.Content = Temp.dT50073()
                        cGradientColor3Text.Visibility = Visibility.Visible
                        cGradientColor3Offset.Visibility = Visibility.Visible
                        cGradientColor3Offset.Text = String.Empty
                        cGradientStop3.Visibility = Visibility.Visible
                        cGradientColor4Text.Content = Temp.dT50070()
                        cGradientColor4Text.Visibility = Visibility.Visible
                        cGradientColor4Offset.Visibility = Visibility.Visible
                        cGradientColor4Offset.Text = String.Empty
                        cGradientStop4.Visibility = Visibility.Visible
                        ' Each of the four searches scans the stop table for a row whose key
                        ' equals this lesson's ID and whose label equals the stop's label, and the
                        ' first hit wins. Its two parts are joined with the dT50112 separator: for
                        ' parts A and B the box shows A, the separator, then B.
                        For cs = 0 To 3000 Step 1
                            If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50111() Then
                                cGradientColor1Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                Exit For
                            End If
                        Next
                        For cs = 0 To 3000 Step 1
                            If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50072() Then
                                cGradientColor2Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                Exit For
                            End If
                        Next
                        For cs = 0 To 3000 Step 1
                            If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50073() Then
                                cGradientColor3Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                Exit For
                            End If
                        Next
                        For cs = 0 To 3000 Step 1
                            If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50070() Then
                                cGradientColor4Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                Exit For
                            End If
                        Next
                        ' Reloads the colour list with the four-stop argument, then selects the
                        ' item in cGradientColor1Offset whose text equals the row's dT25860 value.
                        ' If no item equals it, the loop sets nothing.
                        LoadGradientColors(Temp.dT50071())
                        For cs = 0 To cGradientColor1Offset.Items.Count - 1 Step 1
                            If cGradientColor1Offset.Items(cs).ToString() = dT25860(cw) Then
                                cGradientColor1Offset.SelectedItem = cGradientColor1Offset.Items(cs).ToString
                                Exit For
                            End If
                        Next
                    ElseIf dT25900(cw) = 3 Then
                        ' Chooses the third stop's label. It is dT50073 if the stop table holds
                        ' one for this lesson, otherwise dT50070 if present, otherwise dT50073 by
                        ' default. Example: with only a dT50070 row, SelfCheckType1 becomes
                        ' dT50070, cGradientType gets item 1, and row three is labelled dT50070.
                        For cs = 0 To 3000 Step 1
                            If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50073() Then
                                SelfCheckType1 = Temp.dT50073()
                                Exit For
                            End If
                        Next
                        ' The second search runs only when the first found nothing, so dT50073
                        ' takes precedence whenever both labels exist for the lesson.
                        If SelfCheckType1 = Nothing Then
                            For cs = 0 To 3000 Step 1
                                If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50070() Then
                                    SelfCheckType1 = Temp.dT50070()
                                    Exit For
                                End If
                            Next
                        End If
                        ' The fallback means SelfCheckType1 always holds one of the two labels
                        ' from here on, so exactly one branch below runs.
                        If SelfCheckType1 = Nothing Then SelfCheckType1 = Temp.dT50073()
                        If SelfCheckType1 = Temp.dT50070() Then
                            cGradientType.SelectedItem = cGradientType.Items(1)
                        ElseIf SelfCheckType1 = Temp.dT50073() Then
                            cGradientType.SelectedItem = cGradientType.Items(2)
                        End If
                        cGradientColor1Text.Content = Temp.dT50111()
                        cGradientColor1Text.Visibility = Visibility.Visible
                        cGradientColor1Offset.Visibility = Visibility.Visible
                        cGradientStop1.Visibility = Visibility.Visible
                        cGradientColor1Offset.Text = String.Empty
                        cGradientColor2Text.Content = Temp.dT50072()
                        cGradientColor2Text.Visibility = Visibility.Visible
                        cGradientColor2Offset.Visibility = Visibility.Visible
                        cGradientColor2Offset.Text = String.Empty
                        cGradientStop2.Visibility = Visibility.Visible
                        ' The third row's label follows the chosen type, so the lookup further
                        ' down searches with the same label that the row displays.
                        If SelfCheckType1 = Temp.dT50070() Then
                            cGradientColor3Text.Content = Temp.dT50070()
                            cGradientColor3Text.Visibility = Visibility.Visible
                            cGradientColor3Offset.Visibility = Visibility.Visible
                            cGradientColor3Offset.Text = String.Empty
                            cGradientStop3.Visibility = Visibility.Visible
                        ElseIf SelfCheckType1 = Temp.dT50073() Then
                            cGradientColor3Text.Content = Temp.dT50073()
                            cGradientColor3Text.Visibility = Visibility.Visible
                            cGradientColor3Offset.Visibility = Visibility.Visible
                            cGradientColor3Offset.Text = String.Empty
                            cGradientStop3.Visibility = Visibility.Visible
                        End If
                        ' Rows one and two are filled the same way as in the four-stop layout,
                        ' using the first matching stop row for each label.
                        For cs = 0 To 3000 Step 1
                            If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50111() Then
                                cGradientColor1Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                Exit For
                            End If
                        Next
                        For cs = 0 To 3000 Step 1
                            If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50072() Then
                                cGradientColor2Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                Exit For
                            End If
                        Next
                        If SelfCheckType1 = Temp.dT50070() Then
                            For cs = 0 To 3000 Step 1
                                If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50070() Then
                                    cGradientColor3Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                    Exit For
                                End If
                            Next
                        ElseIf SelfCheckType1 = Temp.dT50073() Then
                            For cs = 0 To 3000 Step 1
                                If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50073() Then
                                    cGradientColor3Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                    Exit For
                                End If
                            Next
                        End If
                        ' The three-stop layout hides the fourth row and clears its text, so no
                        ' leftover value from a four-stop lesson remains in it.
                        cGradientColor4Text.Content = String.Empty
                        cGradientColor4Text.Visibility = Visibility.Hidden
                        cGradientColor4Offset.Visibility = Visibility.Hidden
                        cGradientColor4Offset.Text = String.Empty
                        cGradientStop4.Visibility = Visibility.Hidden
                        ' Reloads the colour list for the three-stop layout before matching
                        ' dT25860 against its items.
                        LoadGradientColors(Temp.dT50040())
                        For cs = 0 To cGradientColor1Offset.Items.Count - 1 Step 1
                            If cGradientColor1Offset.Items(cs).ToString() = dT25860(cw) Then
                                cGradientColor1Offset.SelectedItem = cGradientColor1Offset.Items(cs).ToString
                                Exit For
                            End If
                        Next
                    ElseIf dT25900(cw) = 2 Then
                        ' For type 2 the layout depends on dT25860. The dT50077 value gives item
                        ' 3, with both rows sharing the dT50081 label. Any other value gives item
                        ' 4, with rows labelled dT50100 and dT50111.
                        If dT25860(cw) = Temp.dT50077() Then
                            cGradientType.SelectedItem = cGradientType.Items(3)
                            cGradientColor1Text.Content = Temp.dT50081()
                            cGradientColor1Text.Visibility = Visibility.Visible
                            cGradientColor1Offset.Visibility = Visibility.Visible
                            cGradientStop1.Visibility = Visibility.Visible
                            cGradientColor1Offset.Text = String.Empty
                            cGradientColor2Text.Content = Temp.dT50081()
                            cGradientColor2Text.Visibility = Visibility.Visible
                            cGradientColor2Offset.Visibility = Visibility.Visible
                            cGradientColor2Offset.Text = String.Empty
                            cGradientStop2.Visibility = Visibility.Visible
                            ' Both rows share one label, so matches are taken in scan order. The
                            ' first match fills row one, which was cleared just above and is
                            ' therefore empty. The second match fills row two and ends the search.
                            ' With only one match, row two stays empty.
                            For cs = 0 To 3000 Step 1
                                If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50081() Then
                                    If cGradientColor1Offset.Text = String.Empty Then
                                        cGradientColor1Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                    ElseIf cGradientColor1Offset.Text <> String.Empty Then
                                        cGradientColor2Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                        Exit For
                                    End If
                                End If
                            Next
                            ' A two-stop layout hides and clears rows three and four.
                            cGradientColor3Text.Content = String.Empty
                            cGradientColor3Text.Visibility = Visibility.Hidden
                            cGradientColor3Offset.Visibility = Visibility.Hidden
                            cGradientColor3Offset.Text = String.Empty
                            cGradientStop3.Visibility = Visibility.Hidden
                            cGradientColor4Text.Content = String.Empty
                            cGradientColor4Text.Visibility = Visibility.Hidden
                            cGradientColor4Offset.Visibility = Visibility.Hidden
                            cGradientColor4Offset.Text = String.Empty
                            cGradientStop4.Visibility = Visibility.Hidden
                            ' The colour list is reloaded with the argument for this two-stop
                            ' variant before the dT25860 match.
                            LoadGradientColors(Temp.dT50082())
                            For cs = 0 To cGradientColor1Offset.Items.Count - 1 Step 1
                                If cGradientColor1Offset.Items(cs).ToString() = dT25860(cw) Then
                                    cGradientColor1Offset.SelectedItem = cGradientColor1Offset.Items(cs).ToString
                                    Exit For
                                End If
                            Next
                        Else
                            ' The second two-stop variant looks up each row by its own distinct
                            ' label, so each row takes the first matching stop entry.
                            cGradientType.SelectedItem = cGradientType.Items(4)
                            cGradientColor1Text.Content = Temp.dT50100()
                            cGradientColor1Text.Visibility = Visibility.Visible
                            cGradientColor1Offset.Visibility = Visibility.Visible
                            cGradientStop1.Visibility = Visibility.Visible
                            cGradientColor1Offset.Text = String.Empty
                            cGradientColor2Text.Content = Temp.dT50111()
                            cGradientColor2Text.Visibility = Visibility.Visible
                            cGradientColor2Offset.Visibility = Visibility.Visible
                            cGradientColor2Offset.Text = String.Empty
                            cGradientStop2.Visibility = Visibility.Visible
                            For cs = 0 To 3000 Step 1
                                If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50100() Then
                                    cGradientColor1Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                    Exit For
                                End If
                            Next
                            For cs = 0 To 3000 Step 1
                                If dT26510(cs) = dT26600(cw) And dT26520(cs) = Temp.dT50111() Then
                                    cGradientColor2Offset.Text = dT26470(cs) & Temp.dT50112() & dT26480(cs)
                                    Exit For
                                End If
                            Next
                            cGradientColor3Text.Content = String.Empty
                            cGradientColor3Text.Visibility = Visibility.Hidden
                            cGradientColor3Offset.Visibility = Visibility.Hidden
                            cGradientColor3Offset.Text = String.Empty
                            cGradientStop3.Visibility = Visibility.Hidden
                            cGradientColor4Text.Content = String.Empty
                            cGradientColor4Text.Visibility = Visibility.Hidden
                            cGradientColor4Offset.Visibility = Visibility.Hidden
                            cGradientColor4Offset.Text = String.Empty
                            cGradientStop4.Visibility = Visibility.Hidden
                            ' The colour list is reloaded with this variant's argument before the
                            ' dT25860 match below.
                            LoadGradientColors(Temp.dT50101())
                            For cs = 0 To cGradientColor1Offset.Items.Count - 1 Step 1
                                If cGradientColor1Offset.Items(cs).ToString() = dT25860(cw) Then
                                    cGradientColor1Offset.SelectedItem = cGradientColor1Offset.Items(cs).ToString
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    ' These position, spacing, scale and radius fields are copied for every
                    ' matched row, whichever gradient branch ran.
                    cOffsetX.Text = dT26220(cw)
                    cOffsetY.Text = dT26230(cw)
                    cIconSpace.Text = dT26250(cw)
                    cLineSpace.Text = dT26240(cw)
                    cIconScaleH.Text = dT26270(cw)
                    cIconScaleW.Text = dT26280(cw)
                    cIconSourceHeight.Text = dT26290(cw)
                    cIconSourceWidth.Text = dT26260(cw)
                    cRadiusX.Text = dT26300(cw)
                    cRadiusY.Text = dT26310(cw)
                    ' Called again just before the icon source lookup, which reads
                    ' cIconSource.Items.
                    FillSelectionLists()
                    ' Selects the icon source entry whose text equals the stored value. If none
                    ' equals it, the previous selection stays.
                    For cs = 0 To cIconSource.Items.Count - 1 Step 1
                        If cIconSource.Items(cs).ToString() = dT26150(cw) Then
                            cIconSource.SelectedItem = cIconSource.Items(cs).ToString
                            Exit For
                        End If
                    Next
                    ' Maps the stored alignment value to one of four fixed indices. A value
                    ' matching none of them leaves cTextAlignment's selection unchanged.
                    Select Case dT25880(cw)
                        Case Temp.dT50055()
                            cTextAlignment.SelectedIndex = 0
                        Case Temp.dT50059()
                            cTextAlignment.SelectedIndex = 1
                        Case Temp.dT50062()
                            cTextAlignment.SelectedIndex = 2
                        Case Temp.dT50065()
                            cTextAlignment.SelectedIndex = 3
                    End Select
                    ' Matches on the item text but selects by index. The first equal entry wins.
                    For cs = 0 To cTextSource1.Items.Count - 1
                        If cTextSource1.Items(cs).ToString() = dT26160(cw) Then
                            cTextSource1.SelectedIndex = cs
                            Exit For
                        End If
                    Next
                    ' Runs the cSelfCheckType1 handler directly with this event's arguments. It
                    ' comes after cTextSource1 is set and before the foreground entry is picked,
                    ' so the foreground selection below is applied after whatever that handler
                    ' changes.
                    cSelfCheckType1_SelectionChanged(e, [as])
                    For cs = 0 To TextAlignmentForeground.Items.Count - 1
                        If TextAlignmentForeground.Items(cs).ToString() = dT26490(cw) Then
                            TextAlignmentForeground.SelectedIndex = cs
                            Exit For
                        End If
                    Next
                    ' Ends the lesson scan after the first matching ID, so duplicate IDs later in
                    ' the array are never read.
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Reports the prefix, the message, a separator and the full exception text. The
            ' exception is not rethrown, so the event finishes without propagating it.
            dT26960(Temp.dT50136() & ex.Message & Temp.dT50112() & ex.ToString)
        Finally
        End Try
    End Sub
#Disable Warning IDE1006 ' Benennungsstile
    ''' <summary>
    ''' Marks a standard brush as chosen by storing the dT50121 name and setting
    ''' cStandardBrushCheck. The Unchecked handler resets both, so through these two handlers the
    ''' flag is True exactly while that name is stored.
    ''' </summary>
    Private Sub cBrushSelect_Checked(e As Object, [as] As RoutedEventArgs)
#Enable Warning IDE1006 ' Benennungsstile
        StandardBrushName = Temp.dT50121()
        cStandardBrushCheck = True
    End Sub
#Disable Warning IDE1006 ' Benennungsstile
    ''' <summary>
    ''' Clears the primary colour selection, the standard brush name and the flag that marks a
    ''' standard brush as chosen.
    ''' </summary>
    Private Sub cBrushSelect_Unchecked(e As Object, [as] As RoutedEventArgs)
#Enable Warning IDE1006 ' Benennungsstile
        ' Assigns an empty string as the selected item instead of setting the selection to
        ' Nothing.
        cPrimColor.SelectedItem = String.Empty
        StandardBrushName = String.Empty
        cStandardBrushCheck = False
    End Sub
End Class
End Namespace
