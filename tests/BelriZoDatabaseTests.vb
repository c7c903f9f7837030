Imports System.Data
Imports BelriZo
Imports MySql.Data.MySqlClient
Imports Xunit

' DatabaseManager against the local MariaDB that .ci/run starts (settings in App.config), and
' StringCipher with the key from the settings.
Public Class BelriZoDatabaseTests

    <Fact>
    Public Sub OpensAndClosesTheGameDatabase()
        GameSetup.LoadConfiguration()
        DatabaseManager.OpenConnection()
        Assert.Equal(ConnectionState.Open, DatabaseManager.DbConnection.State)
        Using command As New MySqlCommand("SELECT DATABASE()", DatabaseManager.DbConnection)
            Assert.Equal("belrizo", CStr(command.ExecuteScalar()))
        End Using
        DatabaseManager.CloseConnection()
        Assert.Equal(ConnectionState.Closed, DatabaseManager.DbConnection.State)
    End Sub

    <Fact>
    Public Sub StringCipherDecryptsWhatItEncrypts()
        Dim line As String = "Label;1;Name;2019-01-01"
        Dim coded As String = StringCipher.Encrypt(line)
        Assert.NotEqual(line, coded)
        Assert.Equal(line, StringCipher.Decrypt(coded))
    End Sub

    <Fact>
    Public Sub StringCipherDecryptOfOtherTextGivesEmpty()
        Assert.Equal(String.Empty, StringCipher.Decrypt("not cipher text"))
        Assert.Equal(String.Empty, StringCipher.Decrypt(Convert.ToBase64String(New Byte() {1, 2, 3})))
    End Sub

End Class
