Public Class EngineTests
    Private Shared Sub StoreAccount(ByVal name As String, ByVal port As String, ByVal plugin As String)
        Dim config As New Configbase(Of AccountSettings)(name)
        config.SaveSettings(New AccountSettings With {.AccountName = name, .ServerIp = "localhost", .ServerPort = port,
            .Username = "test", .Password = "test", .Plugin = plugin})
    End Sub

    <Theory>
    <InlineData("110", "MailNotify.POP3Plugin")>
    <InlineData("995", "MailNotify.SSLPlugin")>
    <InlineData("143", "MailNotify.IMapPlugin")>
    <InlineData("993", "MailNotify.IMapSSLPlugin")>
    Public Sub EachPluginCountsTheThreeNewMessages(ByVal port As String, ByVal plugin As String)
        StoreAccount("EngineTest" & port, port, plugin)
        Try
            Dim checker As New Engine("EngineTest" & port)
            Assert.Equal(3, checker.NewMails)
        Finally
            Call New Configbase(Of AccountSettings)().DeleteAccount("EngineTest" & port)
        End Try
    End Sub
End Class
