' Holds the state of a WPF user control and fills four of its labels from stored message records.
' LoadAlbumRelease builds an owner key from the record store entry at _selectedIndex. It then
' scans the appended messages for records whose owner field matches and keeps up to eleven of them
' with their dates. It sorts them by date and shows four numeric fields of the entry that ends up
' first. Of the field block, only _selectedIndex is read here; the other fields and public arrays
' hold state for the rest of the class.
Imports System.Windows.Controls

Partial Public NotInheritable Class User_AlbumRelease
  Inherits UserControl

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

  ''' <summary>
  ''' Sixteen entries, indices 0 through 15, matching the upper bound of 15 used by the public
  ''' per-item arrays below.
  ''' </summary>
  Dim _trackNames As String() = New String(16 - 1) {}

#Region "Form Variables"
  Dim _albumName As String = String.Empty
  Dim _costNa As Int64 = 0
  Dim BaseAmount As Int64 = 0
  Dim _costEurope As Int64 = 0
  Dim _artistFilter As String = String.Empty
  Dim _costAsia As Int64 = 0
  Dim _genreName As String = String.Empty
  Dim FirstQuantity As Int64 = 0
  Dim SecondQuantity As Int64 = 0
  Dim ThirdQuantity As Int64 = 0
  Dim FourthQuantity As Int64 = 0
  Dim _firstSubtotal As Int64 = 0
  Dim _downloadCount As Int64 = 0
  Dim _radioCostEurope As Int64 = 0
  Dim _fourthSubtotal As Int64 = 0
  Dim _naManufactureCount As Integer = 0
  Dim _sortMode As Integer = 0
  Dim _columnIndex As Integer = 0
  Dim _asiaManufactureCount As Integer = 0
  ''' <summary>
  ''' Index into the RecordStore user, token and email arrays when LoadAlbumRelease builds the owner
  ''' key.
  ''' </summary>
  Dim _selectedIndex As Integer = 0
  Dim _dayDates(2000) As DateTime
  Dim _currentPosition As Integer = 0
  Dim _dateCount As Integer = 0
  Dim _lastDateIndex As Integer = 0
  Dim _monthIndex As Integer = 0
  Dim _dateOptions(29) As DateTime
  Dim _baseTotal As Int64 = 0
  Dim _playlistIndex As Integer = 0
  Dim _assignedTotal As Integer = 0
  Dim _placeIndex As Integer = 0
  Dim _assignedNames(10) As String
  Dim _assignedAmounts(10) As Integer
  Dim Subtotal1 As Int64 = 0
  Dim Subtotal2 As Int64 = 0
  Dim Subtotal3 As Int64 = 0
  Dim Subtotal4 As Int64 = 0
  Dim _firstQuantity As Int64 = 0
  Dim _option2Amount As Int64 = 0
  Dim _option3Amount As Int64 = 0
  Dim _downloadTotal As Int64 = 0
  Dim Subtotal5 As Int64 = 0
  Dim Subtotal6 As Int64 = 0
  Dim Subtotal7 As Int64 = 0
  Dim Subtotal8 As Int64 = 0
  Dim Subtotal9 As Int64 = 0
  Dim SavedBaseReward As Int64 = 0
  Dim SavedBonusReward As Int64 = 0
  Dim SavedPrizeTotal As Int64 = 0
  Dim GrandTotal As Int64 = 0
  Dim _averageRating As Double = 0
  Dim _pendingLevel As Integer = 0
  Dim BaseReward As Int64 = 0
  Dim BonusReward As Int64 = 0
  Dim PrizeTotal As Int64 = 0
  Dim SelectedFileName As String = String.Empty
  Dim SlotAmounts(3) As Int64
  Dim ItemNames(3) As String
  ''' <summary>
  ''' VB array bounds are upper indices, so each of these arrays holds 16 elements.
  ''' </summary>
  Public Labels(15) As String
  Public Selected(15) As Boolean
  Public Artists(15) As String
  Public Genres(15) As String
  Public Formats(15) As String
  Public Catalogs(15) As String
  Public TrackDiscNumbers(15) As Integer
  Public DiscNumbers(15) As Integer
  Public TrackNumbers(15) As Integer

#End Region

  Private Sub LoadAlbumRelease()

    ' The culture is set on the thread before the scan so that CDate reads the record date field
    ' under this culture.
    System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)
    System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(StringDecoder.GetString(1203339487), True)

    ' Eleven slots, indices 0 through 10, with the data and date arrays kept parallel by index.
    Dim inProgressData(10) As String
    Dim inProgressDates(10) As DateTime
    Dim slotIndex As Integer = 0
    Dim messageIndex As Integer = 0
    Dim matchFound As Integer = 0
    Dim ownerKey As String = String.Empty
    Try

      ' Placeholder text that stays if no record matches, if the first sorted slot is empty, or if
      ' an error stops the load.
      ReleaseLabel14.Content = StringDecoder.GetString(1203304437)
      ReleaseLabel17.Content = StringDecoder.GetString(1203304437)
      ReleaseLabel19.Content = StringDecoder.GetString(1203304437)
      ReleaseLabel21.Content = StringDecoder.GetString(1203304437)

      ' Any other value leaves ownerKey empty, so only records whose owner field is also empty
      ' will match.
      If DataFileImporter.IntValueThree = 1 Then
        ownerKey = RecordStore.user(_selectedIndex) & StringDecoder.GetString(1203339491) & RecordStore.usertoken(_selectedIndex)
      ElseIf DataFileImporter.IntValueThree = 2 Then
        ownerKey = RecordStore.email(_selectedIndex)
      End If

      For messageIndex = 0 To 35000 Step 1
        If RecordStore.appndmessage(messageIndex) <> String.Empty Then
          Dim recordFields() As String = Nothing
          recordFields = RecordStore.appndmessage(messageIndex).Split("#"c)
          ' Field 138 holds the owner, and a record with fewer than 139 fields raises an exception
          ' that ends the whole load through the Catch.
          If recordFields(138) = ownerKey Then
            For slotIndex = 0 To 10 Step 1
              ' A slot that was never set is Nothing, which VB treats as equal to String.Empty, so
              ' each match takes the first free slot and matches after the eleventh are dropped.
              If inProgressData(slotIndex) = String.Empty Then
                inProgressData(slotIndex) = recordFields(2) & StringDecoder.GetString(1203355583) & recordFields(250) & StringDecoder.GetString(1203355583) & recordFields(248) & StringDecoder.GetString(1203355583) & recordFields(252) & StringDecoder.GetString(1203355583) & recordFields(254)
                inProgressDates(slotIndex) = CDate(recordFields(226))
                matchFound = 1
                Exit For
              End If
            Next
          End If
        End If
      Next
      If matchFound = 1 Then
        Dim reverseComparer As New LegacyRecordTables.ReverseCaseInsensitiveComparer
        ' Sorts the dates with the comparer and moves each data string along with its date, so
        ' index 0 holds the entry the comparer puts first.
        Array.Sort(inProgressDates, inProgressData, reverseComparer)
        ' Unused slots keep the default DateTime, which equals Nothing, so if one sorts to index 0
        ' the labels keep the placeholder.
        If inProgressDates(0) <> Nothing Then
          Dim recordFields() As String = Nothing
          ' The string joined in the scan loop is split on the caret, and positions 2, 4, 6 and 8
          ' are converted with CLng; a non-numeric piece jumps to the Catch.
          recordFields = inProgressData(0).Split("^"c)
          ReleaseLabel14.Content = ScoreHelpers.FormatPlainNumber(CLng(recordFields(2)))
          ReleaseLabel17.Content = ScoreHelpers.FormatPlainNumber(CLng(recordFields(4)))
          ReleaseLabel19.Content = ScoreHelpers.FormatPlainNumber(CLng(recordFields(6)))
          ReleaseLabel21.Content = ScoreHelpers.FormatPlainNumber(CLng(recordFields(8)))
        End If
      End If

    Catch ex As Exception
      ' The log entry gets both the short message and the full exception text, and labels already
      ' set before the error keep their values.
      ScoreHelpers.WriteErrorLog(StringDecoder.GetString(1203341522) & ex.Message & StringDecoder.GetString(1203339491) & ex.ToString)
    Finally
      messageIndex = 0 : slotIndex = 0 : matchFound = 0
      inProgressData = Nothing : inProgressDates = Nothing : ownerKey = Nothing
    End Try
  End Sub
End Class
