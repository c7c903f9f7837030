' Loads 47 picture files from the application's base directory into the control's image elements
' and gives each one a tooltip, then fills a combo box with four fixed entries. InitializeImages
' follows the same three steps for every slot: build an absolute file URI from the base directory
' plus a suffix returned by StringDecoder.GetString, load it into a BitmapImage, then hand that
' bitmap to one image control together with a tooltip string from the same decoder. It also
' switches the calling thread's culture to en-US, and that change lasts after the method returns.
' PopulateItems runs on its own and shares no state with the image code.
#Region "Imports"

Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Imaging
Imports System.Threading
Imports System.Globalization
Imports System.Text

#End Region

Partial Public Class User_Eurovision
    Inherits UserControl

#Region "Images"

    ''' <summary>
    ''' Assigns a bitmap, fill stretching and a tooltip to each of 47 image controls, one block per
    ''' control, in bitmap order 01 to 47. It reads and writes WPF controls directly, so it must run
    ''' on the thread that owns them. Nothing catches errors, so an exception in any block stops the
    ''' method there and leaves every later control without its image and tooltip. The earlier
    ''' controls keep the values already set.
    ''' </summary>
    Private Sub InitializeImages()
        ' Sets both the formatting culture and the UI resource culture of the current thread to
        ' en-US. Passing True for useUserOverride means that if the Windows user's own culture is
        ' en-US, that user's custom settings are used instead of the defaults. The change stays on
        ' this thread after the method ends, so later number and date formatting or parsing on the
        ' same thread also uses en-US rules.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", True)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US", True)

        ' Each control gets its own BitmapImage. A BitmapImage can be initialised only once, so
        ' one object cannot be reused for a second file. All 47 are created before any loading
        ' starts, and each stays referenced by its control after this method returns.
        Dim bitmap01 As New BitmapImage()
        Dim bitmap02 As New BitmapImage()
        Dim bitmap03 As New BitmapImage()
        Dim bitmap04 As New BitmapImage()
        Dim bitmap05 As New BitmapImage()
        Dim bitmap06 As New BitmapImage()
        Dim bitmap07 As New BitmapImage()
        Dim bitmap08 As New BitmapImage()
        Dim bitmap09 As New BitmapImage()
        Dim bitmap10 As New BitmapImage()
        Dim bitmap11 As New BitmapImage()
        Dim bitmap12 As New BitmapImage()
        Dim bitmap13 As New BitmapImage()
        Dim bitmap14 As New BitmapImage()
        Dim bitmap15 As New BitmapImage()
        Dim bitmap16 As New BitmapImage()
        Dim bitmap17 As New BitmapImage()
        Dim bitmap18 As New BitmapImage()
        Dim bitmap19 As New BitmapImage()
        Dim bitmap20 As New BitmapImage()
        Dim bitmap21 As New BitmapImage()
        Dim bitmap22 As New BitmapImage()
        Dim bitmap23 As New BitmapImage()
        Dim bitmap24 As New BitmapImage()
        Dim bitmap25 As New BitmapImage()
        Dim bitmap26 As New BitmapImage()
        Dim bitmap27 As New BitmapImage()
        Dim bitmap28 As New BitmapImage()
        Dim bitmap29 As New BitmapImage()
        Dim bitmap30 As New BitmapImage()
        Dim bitmap31 As New BitmapImage()
        Dim bitmap32 As New BitmapImage()
        Dim bitmap33 As New BitmapImage()
        Dim bitmap34 As New BitmapImage()
        Dim bitmap35 As New BitmapImage()
        Dim bitmap36 As New BitmapImage()
        Dim bitmap37 As New BitmapImage()
        Dim bitmap38 As New BitmapImage()
        Dim bitmap39 As New BitmapImage()
        Dim bitmap40 As New BitmapImage()
        Dim bitmap41 As New BitmapImage()
        Dim bitmap42 As New BitmapImage()
        Dim bitmap43 As New BitmapImage()
        Dim bitmap44 As New BitmapImage()
        Dim bitmap45 As New BitmapImage()
        Dim bitmap46 As New BitmapImage()
        Dim bitmap47 As New BitmapImage()


#Region "Assign Images (Source)"

        ' Each block has the same shape. BeginInit opens the initialisation window, UriSource must
        ' be set inside it, and EndInit closes it and starts the load from that URI. Setting
        ' UriSource after EndInit throws, so the order of these three lines must stay as it is
        ' when a block is edited or copied.
        bitmap01.BeginInit()
        ' The path is built by concatenating strings. AppDomain.CurrentDomain.BaseDirectory is the
        ' application's own folder, not the current working directory, so the result does not
        ' change with where the program was started from. The decoded suffix is appended directly
        ' with no separator added, so a suffix that does not give a valid absolute URI makes the
        ' Uri constructor throw UriFormatException. Because of UriKind.Absolute, a relative result
        ' is rejected rather than resolved.
        bitmap01.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246392), UriKind.Absolute)
        bitmap01.EndInit()
        ' Stretch.Fill scales the picture to the exact size of the control in both directions and
        ' ignores its aspect ratio, so a file whose proportions differ from the slot's will look
        ' distorted. Every block in this method uses the same setting.
        ImageSlot01.Stretch = Stretch.Fill
        ' Assigning Source is what makes the control show the bitmap. The control keeps a
        ' reference to it, and that reference is what keeps the image alive after the local
        ' variables are cleared at the end.
        ImageSlot01.Source = bitmap01
        ' The tooltip is a plain string from StringDecoder.GetString with its own numeric key,
        ' separate from the key used for the file path. Changing one key does not affect the
        ' other, so a picture and its tooltip can be changed independently.
        ImageSlot01.ToolTip = StringDecoder.GetString(1203315324)

        bitmap02.BeginInit()
        bitmap02.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246808), UriKind.Absolute)
        bitmap02.EndInit()
        ImageSlot02.Stretch = Stretch.Fill
        ImageSlot02.Source = bitmap02
        ImageSlot02.ToolTip = StringDecoder.GetString(1203315129)

        bitmap03.BeginInit()
        bitmap03.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246840), UriKind.Absolute)
        bitmap03.EndInit()
        ' Control names do not match bitmap numbers in every block, so check the pairing when
        ' editing. Here bitmap03 goes to SlotImage77. In the same way bitmap05, 06, 07 and 08 go
        ' to SlotImage81, 83, 85 and 87.
        SlotImage77.Stretch = Stretch.Fill
        SlotImage77.Source = bitmap03
        SlotImage77.ToolTip = StringDecoder.GetString(1203315202)

        bitmap04.BeginInit()
        bitmap04.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246744), UriKind.Absolute)
        bitmap04.EndInit()
        ImageSlot04.Stretch = Stretch.Fill
        ImageSlot04.Source = bitmap04
        ImageSlot04.ToolTip = StringDecoder.GetString(1203315023)

        bitmap05.BeginInit()
        bitmap05.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246779), UriKind.Absolute)
        bitmap05.EndInit()
        SlotImage81.Stretch = Stretch.Fill
        SlotImage81.Source = bitmap05
        SlotImage81.ToolTip = StringDecoder.GetString(1203348543)

        bitmap06.BeginInit()
        bitmap06.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246683), UriKind.Absolute)
        bitmap06.EndInit()
        SlotImage83.Stretch = Stretch.Fill
        SlotImage83.Source = bitmap06
        SlotImage83.ToolTip = StringDecoder.GetString(1203348568)

        bitmap07.BeginInit()
        bitmap07.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246715), UriKind.Absolute)
        bitmap07.EndInit()
        SlotImage85.Stretch = Stretch.Fill
        SlotImage85.Source = bitmap07
        SlotImage85.ToolTip = StringDecoder.GetString(1203287873)

        bitmap08.BeginInit()
        bitmap08.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246618), UriKind.Absolute)
        bitmap08.EndInit()
        SlotImage87.Stretch = Stretch.Fill
        SlotImage87.Source = bitmap08
        SlotImage87.ToolTip = StringDecoder.GetString(1203348962)

        bitmap09.BeginInit()
        bitmap09.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246651), UriKind.Absolute)
        bitmap09.EndInit()
        ' ImageSlot controls keep the same number as their bitmap: bitmap09 goes to ImageSlot09,
        ' and likewise for 01, 02, 04, 10, 21, 29, 31, 33, 35, 45 and 47.
        ImageSlot09.Stretch = Stretch.Fill
        ImageSlot09.Source = bitmap09
        ImageSlot09.ToolTip = StringDecoder.GetString(1203348977)

        bitmap10.BeginInit()
        bitmap10.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247067), UriKind.Absolute)
        bitmap10.EndInit()
        ImageSlot10.Stretch = Stretch.Fill
        ImageSlot10.Source = bitmap10
        ImageSlot10.ToolTip = StringDecoder.GetString(1203314944)

        bitmap11.BeginInit()
        bitmap11.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247098), UriKind.Absolute)
        bitmap11.EndInit()
        ' LabelSlot controls are numbered one higher than the bitmap they receive. For example,
        ' bitmap11 goes to LabelSlot12, bitmap20 to LabelSlot21, and bitmap46 to LabelSlot47. To
        ' find the control for bitmap N in this group, look for LabelSlot with the number N plus
        ' 1.
        LabelSlot12.Stretch = Stretch.Fill
        LabelSlot12.Source = bitmap11
        LabelSlot12.ToolTip = StringDecoder.GetString(1203348871)

        bitmap12.BeginInit()
        bitmap12.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247009), UriKind.Absolute)
        bitmap12.EndInit()
        LabelSlot13.Stretch = Stretch.Fill
        LabelSlot13.Source = bitmap12
        LabelSlot13.ToolTip = StringDecoder.GetString(1203348480)

        bitmap13.BeginInit()
        bitmap13.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246913), UriKind.Absolute)
        bitmap13.EndInit()
        LabelSlot14.Stretch = Stretch.Fill
        LabelSlot14.Source = bitmap13
        LabelSlot14.ToolTip = StringDecoder.GetString(1203348892)

        bitmap14.BeginInit()
        bitmap14.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246945), UriKind.Absolute)
        bitmap14.EndInit()
        LabelSlot15.Stretch = Stretch.Fill
        LabelSlot15.Source = bitmap14
        LabelSlot15.ToolTip = StringDecoder.GetString(1203348898)

        bitmap15.BeginInit()
        bitmap15.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246849), UriKind.Absolute)
        bitmap15.EndInit()
        LabelSlot16.Stretch = Stretch.Fill
        LabelSlot16.Source = bitmap15
        LabelSlot16.ToolTip = StringDecoder.GetString(1203348735)

        bitmap16.BeginInit()
        bitmap16.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203246880), UriKind.Absolute)
        bitmap16.EndInit()
        LabelSlot17.Stretch = Stretch.Fill
        LabelSlot17.Source = bitmap16
        LabelSlot17.ToolTip = StringDecoder.GetString(1203314982)

        bitmap17.BeginInit()
        bitmap17.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247296), UriKind.Absolute)
        bitmap17.EndInit()
        LabelSlot18.Stretch = Stretch.Fill
        LabelSlot18.Source = bitmap17
        LabelSlot18.ToolTip = StringDecoder.GetString(1203348620)

        bitmap18.BeginInit()
        bitmap18.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247328), UriKind.Absolute)
        bitmap18.EndInit()
        LabelSlot19.Stretch = Stretch.Fill
        LabelSlot19.Source = bitmap18
        LabelSlot19.ToolTip = StringDecoder.GetString(1203348555)

        bitmap19.BeginInit()
        bitmap19.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247239), UriKind.Absolute)
        bitmap19.EndInit()
        LabelSlot20.Stretch = Stretch.Fill
        LabelSlot20.Source = bitmap19
        LabelSlot20.ToolTip = StringDecoder.GetString(1203348912)

        bitmap20.BeginInit()
        bitmap20.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247271), UriKind.Absolute)
        bitmap20.EndInit()
        LabelSlot21.Stretch = Stretch.Fill
        LabelSlot21.Source = bitmap20
        LabelSlot21.ToolTip = StringDecoder.GetString(1203315216)

        bitmap21.BeginInit()
        bitmap21.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247175), UriKind.Absolute)
        bitmap21.EndInit()
        ' This block breaks the LabelSlot run. Bitmap21 goes to ImageSlot21, between LabelSlot21,
        ' which receives bitmap20, and LabelSlot23, which receives bitmap22. The +1 offset applies
        ' only to controls named LabelSlot.
        ImageSlot21.Stretch = Stretch.Fill
        ImageSlot21.Source = bitmap21
        ImageSlot21.ToolTip = StringDecoder.GetString(1203348502)

        bitmap22.BeginInit()
        bitmap22.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247207), UriKind.Absolute)
        bitmap22.EndInit()
        LabelSlot23.Stretch = Stretch.Fill
        LabelSlot23.Source = bitmap22
        LabelSlot23.ToolTip = StringDecoder.GetString(1203348551)

        bitmap23.BeginInit()
        bitmap23.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247109), UriKind.Absolute)
        bitmap23.EndInit()
        LabelSlot24.Stretch = Stretch.Fill
        LabelSlot24.Source = bitmap23
        LabelSlot24.ToolTip = StringDecoder.GetString(1203315394)

        bitmap24.BeginInit()
        bitmap24.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247136), UriKind.Absolute)
        bitmap24.EndInit()
        LabelSlot25.Stretch = Stretch.Fill
        LabelSlot25.Source = bitmap24
        LabelSlot25.ToolTip = StringDecoder.GetString(1203348806)

        bitmap25.BeginInit()
        bitmap25.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247559), UriKind.Absolute)
        bitmap25.EndInit()
        LabelSlot26.Stretch = Stretch.Fill
        LabelSlot26.Source = bitmap25
        LabelSlot26.ToolTip = StringDecoder.GetString(1203315256)

        bitmap26.BeginInit()
        bitmap26.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247597), UriKind.Absolute)
        bitmap26.EndInit()
        LabelSlot27.Stretch = Stretch.Fill
        LabelSlot27.Source = bitmap26
        LabelSlot27.ToolTip = StringDecoder.GetString(1203348811)

        bitmap27.BeginInit()
        bitmap27.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247503), UriKind.Absolute)
        bitmap27.EndInit()
        LabelSlot28.Stretch = Stretch.Fill
        LabelSlot28.Source = bitmap27
        LabelSlot28.ToolTip = StringDecoder.GetString(1203315668)

        bitmap28.BeginInit()
        bitmap28.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247530), UriKind.Absolute)
        bitmap28.EndInit()
        LabelSlot29.Stretch = Stretch.Fill
        LabelSlot29.Source = bitmap28
        LabelSlot29.ToolTip = StringDecoder.GetString(1203348827)

        bitmap29.BeginInit()
        bitmap29.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247444), UriKind.Absolute)
        bitmap29.EndInit()
        ImageSlot29.Stretch = Stretch.Fill
        ImageSlot29.Source = bitmap29
        ImageSlot29.ToolTip = StringDecoder.GetString(1203348843)

        bitmap30.BeginInit()
        bitmap30.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247466), UriKind.Absolute)
        bitmap30.EndInit()
        LabelSlot31.Stretch = Stretch.Fill
        LabelSlot31.Source = bitmap30
        LabelSlot31.ToolTip = StringDecoder.GetString(1203348863)

        bitmap31.BeginInit()
        bitmap31.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247370), UriKind.Absolute)
        bitmap31.EndInit()
        ImageSlot31.Stretch = Stretch.Fill
        ImageSlot31.Source = bitmap31
        ImageSlot31.ToolTip = StringDecoder.GetString(1203315705)

        bitmap32.BeginInit()
        bitmap32.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247401), UriKind.Absolute)
        bitmap32.EndInit()
        LabelSlot33.Stretch = Stretch.Fill
        LabelSlot33.Source = bitmap32
        LabelSlot33.ToolTip = StringDecoder.GetString(1203315598)

        bitmap33.BeginInit()
        bitmap33.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247828), UriKind.Absolute)
        bitmap33.EndInit()
        ImageSlot33.Stretch = Stretch.Fill
        ImageSlot33.Source = bitmap33
        ImageSlot33.ToolTip = StringDecoder.GetString(1203348626)

        bitmap34.BeginInit()
        bitmap34.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247856), UriKind.Absolute)
        bitmap34.EndInit()
        LabelSlot35.Stretch = Stretch.Fill
        LabelSlot35.Source = bitmap34
        LabelSlot35.ToolTip = StringDecoder.GetString(1203348595)

        bitmap35.BeginInit()
        bitmap35.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247767), UriKind.Absolute)
        bitmap35.EndInit()
        ImageSlot35.Stretch = Stretch.Fill
        ImageSlot35.Source = bitmap35
        ImageSlot35.ToolTip = StringDecoder.GetString(1203348516)

        bitmap36.BeginInit()
        bitmap36.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247798), UriKind.Absolute)
        bitmap36.EndInit()
        LabelSlot37.Stretch = Stretch.Fill
        LabelSlot37.Source = bitmap36
        LabelSlot37.ToolTip = StringDecoder.GetString(1203348652)

        bitmap37.BeginInit()
        bitmap37.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247703), UriKind.Absolute)
        bitmap37.EndInit()
        LabelSlot38.Stretch = Stretch.Fill
        LabelSlot38.Source = bitmap37
        LabelSlot38.ToolTip = StringDecoder.GetString(1203315615)

        bitmap38.BeginInit()
        bitmap38.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247735), UriKind.Absolute)
        bitmap38.EndInit()
        LabelSlot39.Stretch = Stretch.Fill
        LabelSlot39.Source = bitmap38
        LabelSlot39.ToolTip = StringDecoder.GetString(1203315378)

        bitmap39.BeginInit()
        bitmap39.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247638), UriKind.Absolute)
        bitmap39.EndInit()
        LabelSlot40.Stretch = Stretch.Fill
        LabelSlot40.Source = bitmap39
        LabelSlot40.ToolTip = StringDecoder.GetString(1203315646)

        bitmap40.BeginInit()
        bitmap40.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203248068), UriKind.Absolute)
        bitmap40.EndInit()
        LabelSlot41.Stretch = Stretch.Fill
        LabelSlot41.Source = bitmap40
        LabelSlot41.ToolTip = StringDecoder.GetString(1203315523)

        bitmap41.BeginInit()
        bitmap41.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203248101), UriKind.Absolute)
        bitmap41.EndInit()
        LabelSlot42.Stretch = Stretch.Fill
        LabelSlot42.Source = bitmap41
        LabelSlot42.ToolTip = StringDecoder.GetString(1203348769)

        bitmap42.BeginInit()
        bitmap42.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203248006), UriKind.Absolute)
        bitmap42.EndInit()
        LabelSlot43.Stretch = Stretch.Fill
        LabelSlot43.Source = bitmap42
        LabelSlot43.ToolTip = StringDecoder.GetString(1203348659)

        bitmap43.BeginInit()
        bitmap43.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203248036), UriKind.Absolute)
        bitmap43.EndInit()
        LabelSlot44.Stretch = Stretch.Fill
        LabelSlot44.Source = bitmap43
        LabelSlot44.ToolTip = StringDecoder.GetString(1203348590)

        bitmap44.BeginInit()
        bitmap44.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203248059), UriKind.Absolute)
        bitmap44.EndInit()
        LabelSlot45.Stretch = Stretch.Fill
        LabelSlot45.Source = bitmap44
        LabelSlot45.ToolTip = StringDecoder.GetString(1203348784)

        bitmap45.BeginInit()
        bitmap45.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247975), UriKind.Absolute)
        bitmap45.EndInit()
        ImageSlot45.Stretch = Stretch.Fill
        ImageSlot45.Source = bitmap45
        ImageSlot45.ToolTip = StringDecoder.GetString(1203349410)

        bitmap46.BeginInit()
        bitmap46.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247878), UriKind.Absolute)
        bitmap46.EndInit()
        LabelSlot47.Stretch = Stretch.Fill
        LabelSlot47.Source = bitmap46
        LabelSlot47.ToolTip = StringDecoder.GetString(1203315538)

        ' This is the last of the 47 blocks. If anything earlier in the method throws, this block
        ' and every block before it that had not yet run are skipped.
        bitmap47.BeginInit()
        bitmap47.UriSource = New Uri(AppDomain.CurrentDomain.BaseDirectory & StringDecoder.GetString(1203247910), UriKind.Absolute)
        bitmap47.EndInit()
        ImageSlot47.Stretch = Stretch.Fill
        ImageSlot47.Source = bitmap47
        ImageSlot47.ToolTip = StringDecoder.GetString(1203315552)

#End Region


#Region "Cleared"
        ' Setting the locals to Nothing releases only the local variables. Each bitmap is still
        ' referenced by its control's Source, so the images stay loaded and on screen. Removing
        ' this section changes nothing visible, because the locals go out of scope when the method
        ' returns anyway.
        bitmap01 = Nothing
        bitmap02 = Nothing
        bitmap03 = Nothing
        bitmap04 = Nothing
        bitmap05 = Nothing
        bitmap06 = Nothing
        bitmap07 = Nothing
        bitmap08 = Nothing
        bitmap09 = Nothing
        bitmap10 = Nothing
        bitmap11 = Nothing
        bitmap12 = Nothing
        bitmap13 = Nothing
        bitmap14 = Nothing
        bitmap15 = Nothing
        bitmap16 = Nothing
        bitmap17 = Nothing
        bitmap18 = Nothing
        bitmap19 = Nothing
        bitmap20 = Nothing
        bitmap21 = Nothing
        bitmap22 = Nothing
        bitmap23 = Nothing
        bitmap24 = Nothing
        bitmap25 = Nothing
        bitmap26 = Nothing
        bitmap27 = Nothing
        bitmap28 = Nothing
        bitmap29 = Nothing
        bitmap30 = Nothing
        bitmap31 = Nothing
        bitmap32 = Nothing
        bitmap33 = Nothing
        bitmap34 = Nothing
        bitmap35 = Nothing
        bitmap36 = Nothing
        bitmap37 = Nothing
        bitmap38 = Nothing
        bitmap39 = Nothing
        bitmap40 = Nothing
        bitmap41 = Nothing
        bitmap42 = Nothing
        bitmap43 = Nothing
        bitmap44 = Nothing
        bitmap45 = Nothing
        bitmap46 = Nothing
        bitmap47 = Nothing

#End Region
    End Sub

#End Region

#Region "Reset Combobox"

    ''' <summary>
    ''' Adds four fixed country names to ComboBoxControl41 and selects the first one. The items are
    ''' appended without first clearing the list, so calling this method twice leaves eight entries,
    ''' with each name appearing twice. The method does not use the images or the culture set above.
    ''' </summary>
    Private Sub PopulateItems()


        ' The items are plain strings, so SelectedItem later returns one of these strings. They
        ' stay in the order they are added, which makes index 0 "Austria" and index 3 "Greece".
        ComboBoxControl41.Items.Add("Austria")
        ComboBoxControl41.Items.Add("Denmark")
        ComboBoxControl41.Items.Add("Estonia")
        ComboBoxControl41.Items.Add("Greece")
        ' Selecting index 0 picks "Austria", the first entry in the list, even if items were
        ' already there before this call. Changing SelectedIndex raises the combo box's
        ' SelectionChanged event whenever the selection actually changes, so any handler attached
        ' to it runs at this point. If the index is already 0, no event is raised.
        ComboBoxControl41.SelectedIndex = 0


    End Sub

#End Region

End Class
