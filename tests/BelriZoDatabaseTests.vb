Imports System.Data
Imports BelriZo
Imports MySql.Data.MySqlClient
Imports Xunit

' DatabaseManager against the local MariaDB that .ci/run starts (settings in App.config), the
' login hash, and StringCipher with the key from the settings.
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
    Public Sub AFailedOpenThrowsToTheCallerAndCloseStaysSafe()
        GameSetup.LoadConfiguration()
        Dim good As String = DatabaseManager.ConnectionText
        Try
            DatabaseManager.ConnectionText = good & "-wrong"
            Assert.ThrowsAny(Of MySqlException)(Sub() DatabaseManager.OpenConnection())
            ' The callers' Catch and Finally close again, also twice.
            DatabaseManager.CloseConnection()
            DatabaseManager.CloseConnection()
            Assert.NotEqual(ConnectionState.Open, DatabaseManager.DbConnection.State)
        Finally
            DatabaseManager.ConnectionText = good
        End Try
    End Sub

    <Fact>
    Public Sub LoginHashIsTheSha1OfLowerNameAndPassword()
        ' frmNewgame_popup hashes txtUser.Text.ToLower & txtPass.Password: "AB" and "c" give
        ' "abc", whose SHA-1 is the standard test vector.
        Dim toHash As String = "AB".ToLower & "c"
        Assert.Equal("a9993e364706816aba3e25717850c26c9cd0d89d", DatabaseManager.ComputeSha1Hex(toHash))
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
