Imports System.Windows.Threading
Imports System.ComponentModel
Partial Public NotInheritable Class User_Eurovision
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Boolean fields start False, so the screen starts neither playing nor busy until code sets
    ''' these flags.
    ''' </summary>
    Private _isPlaying As Boolean
    ''' <summary>
    ''' An Integer field starts at 0, not Nothing. Before any assignment it already names the first
    ''' position of any zero-based collection, so the value alone cannot tell an unset index from a
    ''' first choice made on purpose. It holds -1 only if code stores that value.
    ''' </summary>
    Private _speedIndex As Integer
    ''' <summary>
    ''' String fields start as Nothing, not as a string with no characters. Calling a method such as
    ''' Length or Trim on one before it has been assigned throws NullReferenceException.
    ''' </summary>
    Private _selectedCountry As String
    ''' <summary>
    ''' This is stored apart from _selectedCountry, and nothing in these declarations keeps the two
    ''' in step. Code that changes one has to decide on its own what the other should hold.
    ''' IsNothing(_selectedArtist) stays True until the first assignment.
    ''' </summary>
    Private _selectedArtist As String
    ''' <summary>
    ''' This third selection string is independent of the two above. Visual Basic's = on strings
    ''' compares text, so two sources that produce the same text cannot be told apart once stored
    ''' here. Under Option Compare Text the comparison also ignores case.
    ''' </summary>
    Private _selectedItem As String

    ''' <summary>
    ''' Friend makes these controls reachable from any code in the same assembly. Because they are
    ''' WithEvents, assigning a new object to one moves every Handles-clause handler from the old
    ''' object to the new one, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents CEurovision As System.Windows.Controls.Canvas

    ''' <summary>
    ''' A Label runs String content through access-key handling. The first underscore is hidden and
    ''' the letter after it becomes the access key, so a title assigned as A_B displays as AB. A
    ''' doubled underscore displays as one underscore.
    ''' </summary>
    Friend WithEvents lblTitle As System.Windows.Controls.Label

    ''' <summary>
    ''' Content is typed Object, so anything assigned here is shown through its ToString or a data
    ''' template. A number shows its default formatting, and assigning Nothing clears the label.
    ''' </summary>
    Friend WithEvents lblSubtitle As System.Windows.Controls.Label

    ''' <summary>
    ''' A Canvas places each child only by its Canvas.Left and Canvas.Top values and never stretches
    ''' or wraps children. A child given no coordinates sits at the top-left corner, so anything
    ''' moved here has to be given explicit positions.
    ''' </summary>
    Friend WithEvents cResults As System.Windows.Controls.Canvas

    ''' <summary>
    ''' On a Canvas a Label with no fixed Width sizes to its content. A longer string therefore
    ''' widens it to the right from its fixed left edge instead of shifting it.
    ''' </summary>
    Friend WithEvents lblTopResults As System.Windows.Controls.Label

    ''' <summary>
    ''' An Image draws nothing while its Source is Nothing. Clearing the flag leaves an empty area
    ''' at the same Canvas position, and the surrounding elements do not move.
    ''' </summary>
    Friend WithEvents IresultsCountry As System.Windows.Controls.Image

    Friend WithEvents lblResultsfrom As System.Windows.Controls.Label

    ''' <summary>
    ''' A Border holds exactly one Child, and assigning a new Child detaches the previous one.
    ''' Putting several elements inside needs a panel as that single child.
    ''' </summary>
    Friend WithEvents Border1 As System.Windows.Controls.Border

    ''' <summary>
    ''' Panels such as this are shown or hidden through Visibility. Hidden and Collapsed both stop
    ''' drawing and clicks, and on a Canvas parent neither one moves sibling panels, because a
    ''' Canvas reserves no space for its children.
    ''' </summary>
    Friend WithEvents CScores As System.Windows.Controls.Canvas

    ''' <summary>
    ''' There are ten voting rows, each an image and a country label, with counts held separately in
    ''' lblVotingCount1 to lblVotingCount10. The numbers in the interleaved Label names do not
    ''' follow the row number, so a row cannot be found from those names.
    ''' </summary>
    Friend WithEvents iVotingCountry1 As System.Windows.Controls.Image

    ''' <summary>
    ''' The row number in the iVotingCountry and lblVotingCountry names agrees for every one of the
    ''' ten rows. Those two names, not the interleaved Label, identify a voting row.
    ''' </summary>
    Friend WithEvents lblVotingCountry1 As System.Windows.Controls.Label

    ''' <summary>
    ''' Label8 belongs to the voting panel, while Label7 and Label9 belong to the country list
    ''' further down. A bare Label number does not tell which panel holds the field.
    ''' </summary>
    Friend WithEvents Label8 As System.Windows.Controls.Label

    Friend WithEvents iVotingCountry2 As System.Windows.Controls.Image

    Friend WithEvents lblVotingCountry2 As System.Windows.Controls.Label

    ''' <summary>
    ''' Label12 sits in voting row two, while Label11 and Label14 are in country rows five and six.
    ''' Neighbouring numbers therefore fall in different panels.
    ''' </summary>
    Friend WithEvents Label12 As System.Windows.Controls.Label

    Friend WithEvents iVotingCountry3 As System.Windows.Controls.Image

    Friend WithEvents lblVotingCountry3 As System.Windows.Controls.Label

    ''' <summary>
    ''' Label17 is a voting-row field, and Label16 and Label18 are country-row fields. Renaming or
    ''' reusing any of them means checking which panel each number actually belongs to.
    ''' </summary>
    Friend WithEvents Label17 As System.Windows.Controls.Label

    Friend WithEvents iVotingCountry4 As System.Windows.Controls.Image

    Friend WithEvents lblVotingCountry4 As System.Windows.Controls.Label

    Friend WithEvents Label21 As System.Windows.Controls.Label

    Friend WithEvents iVotingCountry5 As System.Windows.Controls.Image

    Friend WithEvents lblVotingCountry5 As System.Windows.Controls.Label

    Friend WithEvents Label25 As System.Windows.Controls.Label

    ''' <summary>
    ''' The ten count labels are declared in two blocks of five. Counts 1 to 5 follow voting row 5,
    ''' and counts 6 to 10 follow row 10, so a count label is not declared beside its row. The
    ''' trailing number is what links lblVotingCount3 to iVotingCountry3 and lblVotingCountry3.
    ''' </summary>
    Friend WithEvents lblVotingCount1 As System.Windows.Controls.Label

    Friend WithEvents lblVotingCount2 As System.Windows.Controls.Label

    Friend WithEvents lblVotingCount3 As System.Windows.Controls.Label

    Friend WithEvents lblVotingCount4 As System.Windows.Controls.Label

    Friend WithEvents lblVotingCount5 As System.Windows.Controls.Label

    ''' <summary>
    ''' Rows 6 to 10 repeat the shape of rows 1 to 5. Their interleaved Labels run Label39, Label43,
    ''' Label47, Label51 and Label55, rising by four. Rows 1 to 5 used Label8, Label12, Label17,
    ''' Label21 and Label25.
    ''' </summary>
    Friend WithEvents iVotingCountry6 As System.Windows.Controls.Image

    Friend WithEvents lblVotingCountry6 As System.Windows.Controls.Label

    Friend WithEvents Label39 As System.Windows.Controls.Label

    Friend WithEvents iVotingCountry7 As System.Windows.Controls.Image

    Friend WithEvents lblVotingCountry7 As System.Windows.Controls.Label

    Friend WithEvents Label43 As System.Windows.Controls.Label

    Friend WithEvents iVotingCountry8 As System.Windows.Controls.Image

    Friend WithEvents lblVotingCountry8 As System.Windows.Controls.Label

    Friend WithEvents Label47 As System.Windows.Controls.Label

    Friend WithEvents iVotingCountry9 As System.Windows.Controls.Image

    Friend WithEvents lblVotingCountry9 As System.Windows.Controls.Label

    Friend WithEvents Label51 As System.Windows.Controls.Label

    Friend WithEvents iVotingCountry10 As System.Windows.Controls.Image

    Friend WithEvents lblVotingCountry10 As System.Windows.Controls.Label

    Friend WithEvents Label55 As System.Windows.Controls.Label

    ''' <summary>
    ''' This is the start of the second block of count labels, matching voting rows 6 to 10 by
    ''' trailing number.
    ''' </summary>
    Friend WithEvents lblVotingCount6 As System.Windows.Controls.Label

    Friend WithEvents lblVotingCount7 As System.Windows.Controls.Label

    Friend WithEvents lblVotingCount8 As System.Windows.Controls.Label

    Friend WithEvents lblVotingCount9 As System.Windows.Controls.Label

    Friend WithEvents lblVotingCount10 As System.Windows.Controls.Label

    ''' <summary>
    ''' WPF draws Canvas children in markup order unless Panel.ZIndex says otherwise. Where panels
    ''' overlap, whichever comes later is drawn on top.
    ''' </summary>
    Friend WithEvents CCommentry As System.Windows.Controls.Canvas

    ''' <summary>
    ''' This is a TextBlock, so its value is set through Text, not Content, and it can wrap long
    ''' text if the markup enables wrapping.
    ''' </summary>
    Friend WithEvents txtResults_text As System.Windows.Controls.TextBlock

    ''' <summary>
    ''' A Button raises Click only while IsEnabled is True, so disabling it is enough to stop its
    ''' handlers running. WithEvents lets a Sub in this class subscribe with Handles
    ''' bFinalScores.Click.
    ''' </summary>
    Friend WithEvents bFinalScores As System.Windows.Controls.Button

    Friend WithEvents bWinner As System.Windows.Controls.Button

    ''' <summary>
    ''' Visibility set on a Canvas applies to everything inside it. A collapsed panel hides all its
    ''' children together and also stops them taking clicks or keyboard focus.
    ''' </summary>
    Friend WithEvents cControls As System.Windows.Controls.Canvas

    ''' <summary>
    ''' _isPlaying is a plain Boolean with no link to these buttons. Play, Pause and Stop do not
    ''' enable or disable one another by themselves, because nothing here ties the flag to any
    ''' button's IsEnabled.
    ''' </summary>
    Friend WithEvents bPlay As System.Windows.Controls.Button

    Friend WithEvents bPause As System.Windows.Controls.Button

    Friend WithEvents bStop As System.Windows.Controls.Button

    Friend WithEvents bFinish As System.Windows.Controls.Button

    ''' <summary>
    ''' A TextBlock does no access-key handling, so an underscore in its Text is shown exactly as
    ''' typed. The Labels in this class hide the first underscore instead.
    ''' </summary>
    Friend WithEvents txtFinishExit As System.Windows.Controls.TextBlock

    ''' <summary>
    ''' SelectedIndex is -1 whenever nothing is selected. That value is never a valid array index,
    ''' so it has to be checked before it is used to pick from an array.
    ''' </summary>
    Friend WithEvents cboSpeeds As System.Windows.Controls.ComboBox

    Friend WithEvents Border2 As System.Windows.Controls.Border

    ''' <summary>
    ''' An Image element can have only one parent. To show the same picture here and in a row image,
    ''' both Images can share one ImageSource, but a single Image cannot sit in two places at once.
    ''' </summary>
    Friend WithEvents iWhichCountry As System.Windows.Controls.Image

    Friend WithEvents bViewArtists As System.Windows.Controls.Button

    Friend WithEvents txtTopButton As System.Windows.Controls.TextBlock

    Friend WithEvents lblHosted As System.Windows.Controls.Label

    ''' <summary>
    ''' The 47 country rows below are separate fields with no array over them. Reaching every row in
    ''' code means naming each field, or looking each one up by its name string with FindName.
    ''' </summary>
    Friend WithEvents CCountryList As System.Windows.Controls.Canvas

    ''' <summary>
    ''' There are 47 country rows, each made of an image, a name label and an interleaved Label.
    ''' Their counts match lblPoints1 to lblPoints47 and ListBoxItem1 to ListBoxItem47, so a row
    ''' number outside 1 to 47 has no matching control in any of the three sets.
    ''' </summary>
    Friend WithEvents iCountry1 As System.Windows.Controls.Image

    ''' <summary>
    ''' Row n of this list uses iCountry n and lblCountry n. Their trailing numbers agree for all 47
    ''' rows, so those numbers, not the interleaved Label number, tie a country's image and name
    ''' together.
    ''' </summary>
    Friend WithEvents lblCountry1 As System.Windows.Controls.Label

    ''' <summary>
    ''' Through row 5 the interleaved Label numbers follow 2n+1, which gives Label3 for row 1 and
    ''' Label11 for row 5.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Controls.Label

    Friend WithEvents iCountry2 As System.Windows.Controls.Image

    Friend WithEvents lblCountry2 As System.Windows.Controls.Label

    Friend WithEvents Label5 As System.Windows.Controls.Label

    Friend WithEvents iCountry3 As System.Windows.Controls.Image

    Friend WithEvents lblCountry3 As System.Windows.Controls.Label

    Friend WithEvents Label7 As System.Windows.Controls.Label

    Friend WithEvents iCountry4 As System.Windows.Controls.Image

    Friend WithEvents lblCountry4 As System.Windows.Controls.Label

    Friend WithEvents Label9 As System.Windows.Controls.Label

    Friend WithEvents iCountry5 As System.Windows.Controls.Image

    Friend WithEvents lblCountry5 As System.Windows.Controls.Label

    Friend WithEvents Label11 As System.Windows.Controls.Label

    ''' <summary>
    ''' From row 6 on, the interleaved Label numbers follow 2n+2, so row 6 has Label14 and row 47
    ''' has Label96. For example, row 20 gives 2×20+2 = 42, which matches Label42 below.
    ''' </summary>
    Friend WithEvents iCountry6 As System.Windows.Controls.Image

    Friend WithEvents lblCountry6 As System.Windows.Controls.Label

    Friend WithEvents Label14 As System.Windows.Controls.Label

    Friend WithEvents iCountry7 As System.Windows.Controls.Image

    Friend WithEvents lblCountry7 As System.Windows.Controls.Label

    Friend WithEvents Label16 As System.Windows.Controls.Label

    Friend WithEvents iCountry8 As System.Windows.Controls.Image

    Friend WithEvents lblCountry8 As System.Windows.Controls.Label

    Friend WithEvents Label18 As System.Windows.Controls.Label

    Friend WithEvents iCountry9 As System.Windows.Controls.Image

    Friend WithEvents lblCountry9 As System.Windows.Controls.Label

    ''' <summary>
    ''' Label20 is a country-row field. The song-details panel declares Label19 and voting row four
    ''' declares Label21, so three adjacent numbers fall in three different panels.
    ''' </summary>
    Friend WithEvents Label20 As System.Windows.Controls.Label

    Friend WithEvents iCountry10 As System.Windows.Controls.Image

    Friend WithEvents lblCountry10 As System.Windows.Controls.Label

    Friend WithEvents Label22 As System.Windows.Controls.Label

    Friend WithEvents iCountry11 As System.Windows.Controls.Image

    Friend WithEvents lblCountry11 As System.Windows.Controls.Label

    Friend WithEvents Label24 As System.Windows.Controls.Label

    Friend WithEvents iCountry12 As System.Windows.Controls.Image

    Friend WithEvents lblCountry12 As System.Windows.Controls.Label

    Friend WithEvents Label26 As System.Windows.Controls.Label

    Friend WithEvents iCountry13 As System.Windows.Controls.Image

    Friend WithEvents lblCountry13 As System.Windows.Controls.Label

    Friend WithEvents Label28 As System.Windows.Controls.Label

    Friend WithEvents iCountry14 As System.Windows.Controls.Image

    Friend WithEvents lblCountry14 As System.Windows.Controls.Label

    Friend WithEvents Label30 As System.Windows.Controls.Label

    Friend WithEvents iCountry15 As System.Windows.Controls.Image

    Friend WithEvents lblCountry15 As System.Windows.Controls.Label

    Friend WithEvents Label32 As System.Windows.Controls.Label

    Friend WithEvents iCountry16 As System.Windows.Controls.Image

    Friend WithEvents lblCountry16 As System.Windows.Controls.Label

    Friend WithEvents Label34 As System.Windows.Controls.Label

    Friend WithEvents iCountry17 As System.Windows.Controls.Image

    Friend WithEvents lblCountry17 As System.Windows.Controls.Label

    Friend WithEvents Label36 As System.Windows.Controls.Label

    Friend WithEvents iCountry18 As System.Windows.Controls.Image

    Friend WithEvents lblCountry18 As System.Windows.Controls.Label

    Friend WithEvents Label38 As System.Windows.Controls.Label

    Friend WithEvents iCountry19 As System.Windows.Controls.Image

    Friend WithEvents lblCountry19 As System.Windows.Controls.Label

    Friend WithEvents Label40 As System.Windows.Controls.Label

    Friend WithEvents iCountry20 As System.Windows.Controls.Image

    Friend WithEvents lblCountry20 As System.Windows.Controls.Label

    Friend WithEvents Label42 As System.Windows.Controls.Label

    Friend WithEvents iCountry21 As System.Windows.Controls.Image

    Friend WithEvents lblCountry21 As System.Windows.Controls.Label

    Friend WithEvents Label44 As System.Windows.Controls.Label

    Friend WithEvents iCountry22 As System.Windows.Controls.Image

    Friend WithEvents lblCountry22 As System.Windows.Controls.Label

    Friend WithEvents Label46 As System.Windows.Controls.Label

    Friend WithEvents iCountry23 As System.Windows.Controls.Image

    Friend WithEvents lblCountry23 As System.Windows.Controls.Label

    Friend WithEvents Label48 As System.Windows.Controls.Label

    Friend WithEvents iCountry24 As System.Windows.Controls.Image

    Friend WithEvents lblCountry24 As System.Windows.Controls.Label

    Friend WithEvents Label50 As System.Windows.Controls.Label

    Friend WithEvents iCountry25 As System.Windows.Controls.Image

    Friend WithEvents lblCountry25 As System.Windows.Controls.Label

    Friend WithEvents Label52 As System.Windows.Controls.Label

    Friend WithEvents iCountry26 As System.Windows.Controls.Image

    Friend WithEvents lblCountry26 As System.Windows.Controls.Label

    Friend WithEvents Label54 As System.Windows.Controls.Label

    Friend WithEvents iCountry27 As System.Windows.Controls.Image

    Friend WithEvents lblCountry27 As System.Windows.Controls.Label

    Friend WithEvents Label56 As System.Windows.Controls.Label

    Friend WithEvents iCountry28 As System.Windows.Controls.Image

    Friend WithEvents lblCountry28 As System.Windows.Controls.Label

    Friend WithEvents Label58 As System.Windows.Controls.Label

    Friend WithEvents iCountry29 As System.Windows.Controls.Image

    Friend WithEvents lblCountry29 As System.Windows.Controls.Label

    ''' <summary>
    ''' Label60 belongs to country row 29, since 2×29+2 = 60. Label59, next to it in number, belongs
    ''' to the artist panel.
    ''' </summary>
    Friend WithEvents Label60 As System.Windows.Controls.Label

    Friend WithEvents iCountry30 As System.Windows.Controls.Image

    Friend WithEvents lblCountry30 As System.Windows.Controls.Label

    Friend WithEvents Label62 As System.Windows.Controls.Label

    Friend WithEvents iCountry31 As System.Windows.Controls.Image

    Friend WithEvents lblCountry31 As System.Windows.Controls.Label

    Friend WithEvents Label64 As System.Windows.Controls.Label

    Friend WithEvents iCountry32 As System.Windows.Controls.Image

    Friend WithEvents lblCountry32 As System.Windows.Controls.Label

    Friend WithEvents Label66 As System.Windows.Controls.Label

    Friend WithEvents iCountry33 As System.Windows.Controls.Image

    Friend WithEvents lblCountry33 As System.Windows.Controls.Label

    Friend WithEvents Label68 As System.Windows.Controls.Label

    Friend WithEvents iCountry34 As System.Windows.Controls.Image

    Friend WithEvents lblCountry34 As System.Windows.Controls.Label

    Friend WithEvents Label70 As System.Windows.Controls.Label

    Friend WithEvents iCountry35 As System.Windows.Controls.Image

    Friend WithEvents lblCountry35 As System.Windows.Controls.Label

    Friend WithEvents Label72 As System.Windows.Controls.Label

    Friend WithEvents iCountry36 As System.Windows.Controls.Image

    Friend WithEvents lblCountry36 As System.Windows.Controls.Label

    Friend WithEvents Label74 As System.Windows.Controls.Label

    Friend WithEvents iCountry37 As System.Windows.Controls.Image

    Friend WithEvents lblCountry37 As System.Windows.Controls.Label

    Friend WithEvents Label76 As System.Windows.Controls.Label

    Friend WithEvents iCountry38 As System.Windows.Controls.Image

    Friend WithEvents lblCountry38 As System.Windows.Controls.Label

    Friend WithEvents Label78 As System.Windows.Controls.Label

    Friend WithEvents iCountry39 As System.Windows.Controls.Image

    Friend WithEvents lblCountry39 As System.Windows.Controls.Label

    Friend WithEvents Label80 As System.Windows.Controls.Label

    Friend WithEvents iCountry40 As System.Windows.Controls.Image

    Friend WithEvents lblCountry40 As System.Windows.Controls.Label

    Friend WithEvents Label82 As System.Windows.Controls.Label

    Friend WithEvents iCountry41 As System.Windows.Controls.Image

    Friend WithEvents lblCountry41 As System.Windows.Controls.Label

    Friend WithEvents Label84 As System.Windows.Controls.Label

    Friend WithEvents iCountry42 As System.Windows.Controls.Image

    Friend WithEvents lblCountry42 As System.Windows.Controls.Label

    Friend WithEvents Label86 As System.Windows.Controls.Label

    Friend WithEvents iCountry43 As System.Windows.Controls.Image

    Friend WithEvents lblCountry43 As System.Windows.Controls.Label

    Friend WithEvents Label88 As System.Windows.Controls.Label

    Friend WithEvents iCountry44 As System.Windows.Controls.Image

    Friend WithEvents lblCountry44 As System.Windows.Controls.Label

    Friend WithEvents Label90 As System.Windows.Controls.Label

    Friend WithEvents iCountry45 As System.Windows.Controls.Image

    Friend WithEvents lblCountry45 As System.Windows.Controls.Label

    Friend WithEvents Label92 As System.Windows.Controls.Label

    Friend WithEvents iCountry46 As System.Windows.Controls.Image

    Friend WithEvents lblCountry46 As System.Windows.Controls.Label

    Friend WithEvents Label94 As System.Windows.Controls.Label

    ''' <summary>
    ''' Row 47 is the last country row, and its interleaved Label is Label96. Label97 is declared in
    ''' the artist panel, so the numbering carries on across panels.
    ''' </summary>
    Friend WithEvents iCountry47 As System.Windows.Controls.Image

    Friend WithEvents lblCountry47 As System.Windows.Controls.Label

    Friend WithEvents Label96 As System.Windows.Controls.Label

    ''' <summary>
    ''' The point labels are numbered 1 to 47, the same as iCountry and lblCountry. Adding or
    ''' removing a country row means changing all three sets to keep the numbers aligned.
    ''' </summary>
    Friend WithEvents lblPoints1 As System.Windows.Controls.Label

    ''' <summary>
    ''' A point label shows its number through Content, which is Object. Storing an Integer and
    ''' reading it back returns the boxed Integer, while storing its text returns a String, so code
    ''' that reads a score back has to match whichever type was stored.
    ''' </summary>
    Friend WithEvents lblPoints2 As System.Windows.Controls.Label

    Friend WithEvents lblPoints3 As System.Windows.Controls.Label

    Friend WithEvents lblPoints4 As System.Windows.Controls.Label

    Friend WithEvents lblPoints5 As System.Windows.Controls.Label

    Friend WithEvents lblPoints6 As System.Windows.Controls.Label

    Friend WithEvents lblPoints7 As System.Windows.Controls.Label

    Friend WithEvents lblPoints8 As System.Windows.Controls.Label

    Friend WithEvents lblPoints9 As System.Windows.Controls.Label

    Friend WithEvents lblPoints10 As System.Windows.Controls.Label

    Friend WithEvents lblPoints11 As System.Windows.Controls.Label

    Friend WithEvents lblPoints12 As System.Windows.Controls.Label

    Friend WithEvents lblPoints13 As System.Windows.Controls.Label

    Friend WithEvents lblPoints14 As System.Windows.Controls.Label

    Friend WithEvents lblPoints15 As System.Windows.Controls.Label

    Friend WithEvents lblPoints16 As System.Windows.Controls.Label

    Friend WithEvents lblPoints17 As System.Windows.Controls.Label

    Friend WithEvents lblPoints18 As System.Windows.Controls.Label

    Friend WithEvents lblPoints19 As System.Windows.Controls.Label

    Friend WithEvents lblPoints20 As System.Windows.Controls.Label

    Friend WithEvents lblPoints21 As System.Windows.Controls.Label

    Friend WithEvents lblPoints22 As System.Windows.Controls.Label

    Friend WithEvents lblPoints23 As System.Windows.Controls.Label

    Friend WithEvents lblPoints24 As System.Windows.Controls.Label

    Friend WithEvents lblPoints25 As System.Windows.Controls.Label

    Friend WithEvents lblPoints26 As System.Windows.Controls.Label

    Friend WithEvents lblPoints27 As System.Windows.Controls.Label

    Friend WithEvents lblPoints28 As System.Windows.Controls.Label

    Friend WithEvents lblPoints29 As System.Windows.Controls.Label

    Friend WithEvents lblPoints30 As System.Windows.Controls.Label

    Friend WithEvents lblPoints31 As System.Windows.Controls.Label

    Friend WithEvents lblPoints32 As System.Windows.Controls.Label

    Friend WithEvents lblPoints33 As System.Windows.Controls.Label

    Friend WithEvents lblPoints34 As System.Windows.Controls.Label

    Friend WithEvents lblPoints35 As System.Windows.Controls.Label

    Friend WithEvents lblPoints36 As System.Windows.Controls.Label

    Friend WithEvents lblPoints37 As System.Windows.Controls.Label

    Friend WithEvents lblPoints38 As System.Windows.Controls.Label

    Friend WithEvents lblPoints39 As System.Windows.Controls.Label

    Friend WithEvents lblPoints40 As System.Windows.Controls.Label

    Friend WithEvents lblPoints41 As System.Windows.Controls.Label

    Friend WithEvents lblPoints42 As System.Windows.Controls.Label

    Friend WithEvents lblPoints43 As System.Windows.Controls.Label

    Friend WithEvents lblPoints44 As System.Windows.Controls.Label

    Friend WithEvents lblPoints45 As System.Windows.Controls.Label

    Friend WithEvents lblPoints46 As System.Windows.Controls.Label

    ''' <summary>
    ''' lblPoints47 ends the set. A lookup built from names such as "lblPoints" &amp; n has to stop
    ''' at 47, because FindName returns Nothing for a name with no registered element.
    ''' </summary>
    Friend WithEvents lblPoints47 As System.Windows.Controls.Label

    Friend WithEvents cTheWinner As System.Windows.Controls.Canvas

    Friend WithEvents Label2 As System.Windows.Controls.Label

    Friend WithEvents lblTheWinner As System.Windows.Controls.Label

    ''' <summary>
    ''' Like the other Images here, this one is blank until a Source is assigned. Once assigned, the
    ''' winner picture stays until code replaces or clears it.
    ''' </summary>
    Friend WithEvents iTheWinner As System.Windows.Controls.Image

    Friend WithEvents lblWhereNext1 As System.Windows.Controls.Label

    Friend WithEvents CArtistsAndSongs As System.Windows.Controls.Canvas

    ''' <summary>
    ''' This list declares 47 named items, each with its own image field from ICountry1List to
    ''' ICountry47List. The item count is set by these declarations, not by the length of any array.
    ''' </summary>
    Friend WithEvents lAward_Awards As System.Windows.Controls.ListBox

    ''' <summary>
    ''' ListBox.SelectedIndex counts from 0 by position in Items. If the items sit in name order,
    ''' ListBoxItem1 is index 0 and ListBoxItem47 is index 46, so the number in each name is one
    ''' more than its index.
    ''' </summary>
    Friend WithEvents ListBoxItem1 As System.Windows.Controls.ListBoxItem

    ''' <summary>
    ''' Visual Basic identifiers ignore case, so ICountry1 and iCountry1 would be the same name.
    ''' Only the List suffix keeps ICountry1List apart from the country-row image iCountry1.
    ''' </summary>
    Friend WithEvents ICountry1List As System.Windows.Controls.Image

    ''' <summary>
    ''' In single-selection mode, clicking the item that is already selected changes nothing and
    ''' raises no new SelectionChanged on the ListBox.
    ''' </summary>
    Friend WithEvents ListBoxItem2 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry2List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem3 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry3List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem4 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry4List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem5 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry5List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem6 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry6List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem7 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry7List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem8 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry8List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem9 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry9List As System.Windows.Controls.Image

    ''' <summary>
    ''' IsSelected on an item and SelectedIndex on the ListBox stay consistent. In single-selection
    ''' mode, setting ListBoxItem10.IsSelected to True moves SelectedIndex to that item's position
    ''' and deselects the previous item.
    ''' </summary>
    Friend WithEvents ListBoxItem10 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry10List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem11 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry11List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem12 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry12List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem13 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry13List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem14 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry14List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem15 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry15List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem16 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry16List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem17 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry17List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem18 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry18List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem19 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry19List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem20 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry20List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem21 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry21List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem22 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry22List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem23 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry23List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem24 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry24List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem25 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry25List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem26 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry26List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem27 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry27List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem28 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry28List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem29 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry29List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem30 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry30List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem31 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry31List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem32 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry32List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem33 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry33List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem34 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry34List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem35 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry35List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem36 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry36List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem37 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry37List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem38 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry38List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem39 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry39List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem40 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry40List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem41 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry41List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem42 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry42List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem43 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry43List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem44 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry44List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem45 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry45List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem46 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry46List As System.Windows.Controls.Image

    Friend WithEvents ListBoxItem47 As System.Windows.Controls.ListBoxItem

    Friend WithEvents ICountry47List As System.Windows.Controls.Image

    Friend WithEvents CArtists_Personal As System.Windows.Controls.Canvas

    Friend WithEvents Label59 As System.Windows.Controls.Label

    Friend WithEvents Label1 As System.Windows.Controls.Label

    ''' <summary>
    ''' Because this is a Label, an artist name containing an underscore loses its first underscore
    ''' on screen. A name assigned as Jo_Ann displays as JoAnn unless the underscore is doubled.
    ''' </summary>
    Friend WithEvents lblArt_name As System.Windows.Controls.Label

    Friend WithEvents Label67 As System.Windows.Controls.Label

    ''' <summary>
    ''' Content accepts a Date as an Object and shows its ToString under the current culture. The
    ''' same date can display differently under different regional settings unless a formatted
    ''' string is assigned.
    ''' </summary>
    Friend WithEvents lblArt_dob As System.Windows.Controls.Label

    Friend WithEvents Label69 As System.Windows.Controls.Label

    Friend WithEvents lblArt_Gender As System.Windows.Controls.Label

    Friend WithEvents Label71 As System.Windows.Controls.Label

    Friend WithEvents IArt_nat As System.Windows.Controls.Image

    Friend WithEvents Label73 As System.Windows.Controls.Label

    Friend WithEvents lblArt_Genre As System.Windows.Controls.Label

    Friend WithEvents Label97 As System.Windows.Controls.Label

    Friend WithEvents lblArtCountry As System.Windows.Controls.Label

    Friend WithEvents IGender As System.Windows.Controls.Image

    Friend WithEvents Label4 As System.Windows.Controls.Label

    Friend WithEvents Label81 As System.Windows.Controls.Label

    ''' <summary>
    ''' Unless the markup sets another range, a ProgressBar runs from 0 to 100, and WPF coerces
    ''' Value into that range. A stat of 120 shows as a full bar, and a stat of -5 shows as an empty
    ''' one.
    ''' </summary>
    Friend WithEvents pAbility As System.Windows.Controls.ProgressBar

    ''' <summary>
    ''' If this label shows the same stat as pAbility as plain text, it keeps numbers the bar
    ''' clamps. A stat of 120 then reads 120 here beside a full bar.
    ''' </summary>
    Friend WithEvents lblArt_Ability As System.Windows.Controls.Label

    Friend WithEvents Label83 As System.Windows.Controls.Label

    ''' <summary>
    ''' PCharisma starts with a capital P, unlike the other bars. Visual Basic ignores case in
    ''' identifiers, so code may write it as pCharisma and still reach this field.
    ''' </summary>
    Friend WithEvents PCharisma As System.Windows.Controls.ProgressBar

    Friend WithEvents lblArt_Charisma As System.Windows.Controls.Label

    Friend WithEvents Label85 As System.Windows.Controls.Label

    ''' <summary>
    ''' With the default range, a bar fills in proportion to Value. A Value of 35 fills 35 percent
    ''' of the track, and Value is a Double, so an Integer stat converts without loss.
    ''' </summary>
    Friend WithEvents pLiveAbility As System.Windows.Controls.ProgressBar

    Friend WithEvents lblArt_LiveAbility As System.Windows.Controls.Label

    Friend WithEvents Label87 As System.Windows.Controls.Label

    Friend WithEvents pDancing As System.Windows.Controls.ProgressBar

    Friend WithEvents lblArt_Dancing As System.Windows.Controls.Label

    Friend WithEvents Label89 As System.Windows.Controls.Label

    Friend WithEvents pVisualAppeal As System.Windows.Controls.ProgressBar

    Friend WithEvents lblArt_VisualAppeal As System.Windows.Controls.Label

    Friend WithEvents Label91 As System.Windows.Controls.Label

    Friend WithEvents pAttitude As System.Windows.Controls.ProgressBar

    Friend WithEvents lblArt_Attitude As System.Windows.Controls.Label

    Friend WithEvents Label93 As System.Windows.Controls.Label

    Friend WithEvents pRecordingAbility As System.Windows.Controls.ProgressBar

    Friend WithEvents lblArt_RecordingAbility As System.Windows.Controls.Label

    Friend WithEvents lblSongwriterinfo As System.Windows.Controls.Label

    ''' <summary>
    ''' lblArt_SongWriter and lblArt_Songwriting are separate fields. Since Visual Basic ignores
    ''' case, the two differ only by the letters "er" and "ing", so a slip between them compiles
    ''' against the wrong label.
    ''' </summary>
    Friend WithEvents lblArt_SongWriter As System.Windows.Controls.Label

    Friend WithEvents lblWritingInfo As System.Windows.Controls.Label

    Friend WithEvents pSongWriting As System.Windows.Controls.ProgressBar

    Friend WithEvents lblArt_Songwriting As System.Windows.Controls.Label

    ''' <summary>
    ''' This button and bSongDetails are independent controls. Nothing in these declarations makes
    ''' pressing one affect the other or the panels they may reveal.
    ''' </summary>
    Friend WithEvents bArtistDetails As System.Windows.Controls.Button

    Friend WithEvents bSongDetails As System.Windows.Controls.Button

    Friend WithEvents CSongDetails As System.Windows.Controls.Canvas

    Friend WithEvents Label15 As System.Windows.Controls.Label

    Friend WithEvents Label138 As System.Windows.Controls.Label

    ''' <summary>
    ''' A Label does not wrap String content by default. A long song title runs past the label's
    ''' edge and is cut off if the Label has a fixed Width.
    ''' </summary>
    Friend WithEvents lblSong_Title As System.Windows.Controls.Label

    Friend WithEvents Label137 As System.Windows.Controls.Label

    Friend WithEvents lblSong_Quality As System.Windows.Controls.Label

    Friend WithEvents Label141 As System.Windows.Controls.Label

    Friend WithEvents lblSong_Commercial As System.Windows.Controls.Label

    Friend WithEvents Label143 As System.Windows.Controls.Label

    Friend WithEvents lblSong_Marketing As System.Windows.Controls.Label

    Friend WithEvents Label145 As System.Windows.Controls.Label

    ''' <summary>
    ''' This is a TextBlock rather than a Label like the other lblSong fields, so it takes its value
    ''' through Text, not Content.
    ''' </summary>
    Friend WithEvents lblSong_Writers As System.Windows.Controls.TextBlock

    Friend WithEvents Label19 As System.Windows.Controls.Label

    ''' <summary>
    ''' Like the other song Labels, this one takes its value through Content and gets the same
    ''' first-underscore handling.
    ''' </summary>
    Friend WithEvents lblSong_Producer As System.Windows.Controls.Label

    ''' <summary>
    ''' With no initializer, this flag is False from the moment the object is created, and being
    ''' declared last has no effect on that. Every WithEvents control field above stays Nothing
    ''' until assigned, and reading a member of one before then throws NullReferenceException.
    ''' </summary>
    Private _isInitialized As Boolean
End Class
