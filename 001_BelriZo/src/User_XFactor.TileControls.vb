Imports System.Windows.Controls
Partial Public NotInheritable Class User_XFactor
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these elements' events with a Handles
    ''' clause. Assigning a different element to a field moves those handlers to the new element and
    ''' detaches them from the old one.
    ''' </summary>
    Friend WithEvents TileImage1 As Image
    ''' <summary>
    ''' This is the only ListBox on the panel; every other field here is a tile part.
    ''' </summary>
    Friend WithEvents TileListBox1 As ListBox
    ''' <summary>
    ''' Each of these fields stays Nothing until some code assigns an element to it. Any Handles
    ''' method tied to a field therefore runs only after that assignment, and reading a member of an
    ''' unassigned field throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents TileBorder1 As Border
    ''' <summary>
    ''' Because these fields are Friend, any code in the same assembly can read or reassign them,
    ''' not only this class.
    ''' </summary>
    Friend WithEvents TileCanvas1 As Canvas
    Friend WithEvents TileCanvas2 As Canvas
    ''' <summary>
    ''' From TileCanvas3 on, the declarations repeat one sequence: a Canvas, a Label, an Image, a
    ''' Canvas, eight Labels, a ProgressBar pair, two Labels, a Canvas, eight Labels, another pair,
    ''' two more Labels, then two TextBlocks.
    ''' </summary>
    Friend WithEvents TileCanvas3 As Canvas
    Friend WithEvents TileLabel1 As Label
    Friend WithEvents TileImage2 As Image
    Friend WithEvents TileCanvas4 As Canvas
    ''' <summary>
    ''' These are the eight Labels that follow the second Canvas of a sequence. The same run appears
    ''' as TileLabel23 to TileLabel30 and TileLabel44 to TileLabel51.
    ''' </summary>
    Friend WithEvents TileLabel2 As Label
    Friend WithEvents TileLabel3 As Label
    Friend WithEvents TileLabel4 As Label
    Friend WithEvents TileLabel5 As Label
    Friend WithEvents TileLabel6 As Label
    Friend WithEvents TileLabel7 As Label
    Friend WithEvents TileLabel8 As Label
    Friend WithEvents TileLabel9 As Label
    ''' <summary>
    ''' Progress bars come in pairs, with two per tile group.
    ''' </summary>
    Friend WithEvents TileProgressBar1 As ProgressBar
    Friend WithEvents TileProgressBar2 As ProgressBar
    ''' <summary>
    ''' Two Labels follow every ProgressBar pair. TileLabel20 and TileLabel21 follow the next pair,
    ''' and TileLabel31 and TileLabel32 follow the pair after it.
    ''' </summary>
    Friend WithEvents TileLabel10 As Label
    Friend WithEvents TileLabel11 As Label
    Friend WithEvents TileCanvas5 As Canvas
    Friend WithEvents TileLabel12 As Label
    Friend WithEvents TileLabel13 As Label
    Friend WithEvents TileLabel14 As Label
    Friend WithEvents TileLabel15 As Label
    Friend WithEvents TileLabel16 As Label
    Friend WithEvents TileLabel17 As Label
    Friend WithEvents TileLabel18 As Label
    Friend WithEvents TileLabel19 As Label
    Friend WithEvents TileProgressBar3 As ProgressBar
    Friend WithEvents TileProgressBar4 As ProgressBar
    Friend WithEvents TileLabel20 As Label
    Friend WithEvents TileLabel21 As Label
    ''' <summary>
    ''' TileTextBlock1 and TileTextBlock2 close the first sequence, and TileCanvas6 opens the
    ''' second.
    ''' </summary>
    Friend WithEvents TileTextBlock1 As TextBlock
    Friend WithEvents TileTextBlock2 As TextBlock
    Friend WithEvents TileCanvas6 As Canvas
    Friend WithEvents TileLabel22 As Label
    ''' <summary>
    ''' Each sequence declares 21 Labels, so the Label before the sequence's Image is numbered 21
    ''' times the count of earlier sequences plus one. For the second sequence that gives 21 × 1 + 1
    ''' = 22.
    ''' </summary>
    Friend WithEvents TileImage3 As Image
    Friend WithEvents TileCanvas7 As Canvas
    Friend WithEvents TileLabel23 As Label
    Friend WithEvents TileLabel24 As Label
    Friend WithEvents TileLabel25 As Label
    Friend WithEvents TileLabel26 As Label
    Friend WithEvents TileLabel27 As Label
    Friend WithEvents TileLabel28 As Label
    Friend WithEvents TileLabel29 As Label
    Friend WithEvents TileLabel30 As Label
    Friend WithEvents TileProgressBar5 As ProgressBar
    Friend WithEvents TileProgressBar6 As ProgressBar
    Friend WithEvents TileLabel31 As Label
    Friend WithEvents TileLabel32 As Label
    Friend WithEvents TileCanvas8 As Canvas
    Friend WithEvents TileLabel33 As Label
    Friend WithEvents TileLabel34 As Label
    Friend WithEvents TileLabel35 As Label
    Friend WithEvents TileLabel36 As Label
    Friend WithEvents TileLabel37 As Label
    Friend WithEvents TileLabel38 As Label
    Friend WithEvents TileLabel39 As Label
    Friend WithEvents TileLabel40 As Label
    Friend WithEvents TileProgressBar7 As ProgressBar
    Friend WithEvents TileProgressBar8 As ProgressBar
    Friend WithEvents TileLabel41 As Label
    Friend WithEvents TileLabel42 As Label
    Friend WithEvents TileTextBlock3 As TextBlock
    Friend WithEvents TileTextBlock4 As TextBlock
    ''' <summary>
    ''' TileCanvas9 opens the third sequence, so its first Label is TileLabel43 (21 × 2 + 1). Its
    ''' progress bars start at TileProgressBar9 (4 × 2 + 1).
    ''' </summary>
    Friend WithEvents TileCanvas9 As Canvas
    Friend WithEvents TileLabel43 As Label
    Friend WithEvents TileImage4 As Image
    Friend WithEvents TileCanvas10 As Canvas
    Friend WithEvents TileLabel44 As Label
    Friend WithEvents TileLabel45 As Label
    Friend WithEvents TileLabel46 As Label
    Friend WithEvents TileLabel47 As Label
    Friend WithEvents TileLabel48 As Label
    Friend WithEvents TileLabel49 As Label
    Friend WithEvents TileLabel50 As Label
    Friend WithEvents TileLabel51 As Label
    Friend WithEvents TileProgressBar9 As ProgressBar
    Friend WithEvents TileProgressBar10 As ProgressBar
    Friend WithEvents TileLabel52 As Label
    Friend WithEvents TileLabel53 As Label
    ''' <summary>
    ''' TileCanvas11 is the third Canvas of its sequence, in the same place as TileCanvas5 and
    ''' TileCanvas8.
    ''' </summary>
    Friend WithEvents TileCanvas11 As Canvas
    Friend WithEvents TileLabel54 As Label
    Friend WithEvents TileLabel55 As Label
    Friend WithEvents TileLabel56 As Label
End Class
