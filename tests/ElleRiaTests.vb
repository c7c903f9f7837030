Imports Xunit

Public Class ElleRiaTests

    <Fact>
    Public Sub ReverseComparerSortsDescendingIgnoringCase()
        Dim names As String() = {"beta", "Alpha", "gamma", "Delta"}
        Array.Sort(names, New CryptoHelper.ReverseCaseInsensitiveComparer())
        Assert.Equal(New String() {"gamma", "Delta", "beta", "Alpha"}, names)
    End Sub

End Class
