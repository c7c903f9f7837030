Imports Xunit
Imports BelriZo

''' <summary>
''' The fee a collaborator asks, which starting a single (PrimaryAmount) and producing an album
''' (Reserve) both charge: ScoreHelpers.ComputePremium over the person's four scores.
''' </summary>
<Collection("BelriZo game state")>
Public Class BelriZoPremiumTests

    <Fact>
    Public Sub PremiumAddsTheBandOfTheAverageAndTheBandOfTheRating()
        ' An average of 45 is worth 5 points and a rating of 65 another 28: 33 percent of a million.
        RecordStore.vi(7) = 40 : RecordStore.vj(7) = 50 : RecordStore.vl(7) = 45 : RecordStore.vk(7) = 45
        Assert.Equal(330000L, ScoreHelpers.ComputePremium(7, 65))
    End Sub

End Class
