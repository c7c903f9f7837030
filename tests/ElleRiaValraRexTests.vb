Imports System.IO
Imports ValraRex
Imports Xunit

''' <summary>
''' ValraRex's database jobs as its screens call them: UNewDatabase's choices (AppGlobals.BuildDatabase),
''' the save dialog's DBSettings.SaveDB, and UExistingDB's check thread (ExistingDB.ChecksumCheck),
''' which reads a database back in. They share AppState and the file format with the editor's tests,
''' so both run in one collection, one after the other.
''' </summary>
<Collection("ElleRia database")>
Public Class ElleRiaValraRexTests

    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "valrarex-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Window1's save: name and folder from the dialog, then SaveDB.</summary>
    Private Shared Sub SaveAs_Window1(ByVal folder As String, ByVal name As String)
        DBSettings.DBLocation = folder
        DBSettings.DBName = name
        DBSettings.SaveDB()
    End Sub

    ''' <summary>UExistingDB: the file picked, then the check thread's work, run here in line.</summary>
    Private Shared Sub OpenAs_UExistingDB(ByVal file As String)
        ExistingDB.DBPath = file
        ExistingDB.ChecksumCheck()
    End Sub

    Private Shared Sub FillSomeOfEverything()
        AppGlobals.ResetDatabaseStructure()
        AppState.TextList8(4) = "Artist A"
        AppState.TextList163(2) = "Element A"
        AppState.TextList168(0) = "Festival A"
        AwardsData.arrayAwardnames(3) = "Award A"
        AwardsData.arrayAwardDate(3) = New Date(2001, 2, 3)
        AwardsData.arrayAwardLive(3) = True
        AwardsData.arrayAwardARGenres(3, 9) = 999
        AwardsData.arraySongGenres(5) = "Genre A"
        AwardsData.arraySongGenresParentCategory(5) = 2
        AwardsData.vElementName(1) = "Piano works"
        AwardsData.vGender(1) = AwardsData.String_Female
        Globals.PriceCDSingle = 3
        Globals.PriceDigitalAlbum = 9
        d.bk(7) = "Ann"
        d.bs(7) = True
        d.dh(7) = 5000000000L
        d.fj(2) = "Band A"
        d.fl(2) = 3
    End Sub

    <Fact>
    Public Sub SavedDatabaseIsReadBackWhole()
        Dim folder As String = NewFolder()
        Try
            FillSomeOfEverything()
            SaveAs_Window1(folder, "Saved")
            Assert.Equal(100, DBSettings.Progress)

            AppGlobals.ResetDatabaseStructure()
            OpenAs_UExistingDB(Path.Combine(folder, "Saved"))

            Assert.Equal(100, ExistingDB.CHECKDBINTEGRITY_PERCENTAGE)
            Assert.Equal("Artist A", AppState.TextList8(4))
            Assert.Equal("Element A", AppState.TextList163(2))
            Assert.Equal("Festival A", AppState.TextList168(0))
            Assert.Equal("Award A", AwardsData.arrayAwardnames(3))
            Assert.Equal(New Date(2001, 2, 3), AwardsData.arrayAwardDate(3))
            Assert.True(AwardsData.arrayAwardLive(3))
            Assert.Equal(999, AwardsData.arrayAwardARGenres(3, 9))
            Assert.Equal("Genre A", AwardsData.arraySongGenres(5))
            Assert.Equal(2, AwardsData.arraySongGenresParentCategory(5))
            Assert.Equal("Piano works", AwardsData.vElementName(1))
            Assert.Equal("Female", AwardsData.vGender(1))
            Assert.Equal(3, Globals.PriceCDSingle)
            Assert.Equal(9, Globals.PriceDigitalAlbum)
            Assert.Equal("Ann", frmValraRex.fn(7))
            Assert.True(frmValraRex.bandAssigned(7))
            Assert.Equal(5000000000L, d.dh(7))
            Assert.Equal("Band A", frmValraRex.bn1(2))
            Assert.Equal(3, d.fl(2))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub NewDatabaseTakesOnlyTheTickedListsOfTheOfficialOne()
        Dim folder As String = NewFolder()
        Try
            FillSomeOfEverything()
            SaveAs_Window1(folder, "Official")

            ' UNewDatabase's Create: reset, the folder and file name boxes, then the ticked lists
            ' (Awards and CD Price here) copied from the located official database.
            AppGlobals.ResetDatabaseStructure()
            AppGlobals.DatabasePath = folder & HiddenStrings.hmohn
            AppGlobals.DatabaseFileName = "Mine" & HiddenStrings.hmohi
            AppGlobals.BuildDatabase(Path.Combine(folder, "Official"), True, False, True, False, False, False, False, False)
            Assert.Equal(Path.Combine(folder, "Mine"), AppGlobals.DatabaseFullName)
            ' The new database is the open one: the official lists not ticked are gone from memory.
            Assert.Null(AppState.TextList168(0))
            Assert.Equal(3, Globals.PriceCDSingle)

            AppGlobals.ResetDatabaseStructure()
            OpenAs_UExistingDB(AppGlobals.DatabaseFullName)

            Assert.Equal(100, ExistingDB.CHECKDBINTEGRITY_PERCENTAGE)
            Assert.Equal("Element A", AppState.TextList163(2))
            Assert.Equal("Award A", AwardsData.arrayAwardnames(3))
            Assert.Equal("Piano works", AwardsData.vElementName(1))
            Assert.Equal(3, Globals.PriceCDSingle)
            ' Every database has the artists and bands; festivals and genres were not ticked.
            Assert.Equal("Artist A", AppState.TextList8(4))
            Assert.Equal("Band A", d.fj(2))
            Assert.Null(AppState.TextList168(0))
            Assert.Null(AwardsData.arraySongGenres(5))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub FileThatIsNoDatabaseStopsTheCheckShortAndIsLogged()
        Dim folder As String = NewFolder()
        Dim log As String = AppDomain.CurrentDomain.BaseDirectory & "ErrorLog.txt"
        Dim before As Long = If(File.Exists(log), New FileInfo(log).Length, 0L)
        Try
            Dim bad As String = Path.Combine(folder, "notes.txt")
            File.WriteAllText(bad, "not a database, just some text long enough to fill a header page")
            ExistingDB.CHECKDBINTEGRITY_PERCENTAGE = 100

            OpenAs_UExistingDB(bad)

            Assert.True(ExistingDB.CHECKDBINTEGRITY_PERCENTAGE < 100)
            Assert.True(New FileInfo(log).Length > before)
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

End Class
