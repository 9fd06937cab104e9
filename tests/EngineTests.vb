''' <summary>
''' Runs Engine against a mail server on localhost for all four plugins. StoreAccount writes an
''' account the way the dialog does. NewMails stores a temporary EngineTest account, counts its new
''' mail and deletes it afterwards. The tests expect 3 with the right password, and 0 for a rejected
''' login or a port with no server. StoreAccount and DeleteAccount are also used by the other test
''' classes.
''' </summary>
Public Class EngineTests
    ''' <summary>Stores an account for the local mail server as ConfigUI stores it.</summary>
    Friend Shared Sub StoreAccount(ByVal name As String, ByVal port As String, ByVal plugin As String, Optional ByVal password As String = "test")
        Dim config As New Configbase(Of AccountSettings)(name)
        ' The SSL flag and the type come from the plugin name: "MailNotify.IMapSSLPlugin" contains
        ' both "SSL" and "IMap", so it is stored as IMAP with SSL on, while
        ' "MailNotify.POP3Plugin" contains neither.
        config.SaveSettings(New AccountSettings With {.AccountName = name, .ServerIp = "localhost", .ServerPort = port,
            .Username = "test", .Password = password, .Plugin = plugin, .IsSSLEnabled = plugin.Contains("SSL"),
            .ServerType = If(plugin.Contains("IMap"), MailServerType.IMAP, MailServerType.POP3)})
    End Sub

    Friend Shared Sub DeleteAccount(ByVal name As String)
        ' A Configbase built without a name is enough to delete an account by name.
        Call New Configbase(Of AccountSettings)().DeleteAccount(name)
    End Sub

    Private Shared Function NewMails(ByVal port As String, ByVal plugin As String, Optional ByVal statuses As List(Of String) = Nothing,
                                     Optional ByVal password As String = "test") As Integer
        StoreAccount("EngineTest", port, plugin, password)
        Try
            Dim checker As New Engine("EngineTest")
            ' Passing statuses.Add as the handler collects every status string in the order it is
            ' raised.
            If statuses IsNot Nothing Then AddHandler checker.StatusUpdated, AddressOf statuses.Add
            Return checker.NewMails
        Finally
            ' Deletion runs in Finally, so a failing check still leaves no EngineTest account
            ' behind.
            DeleteAccount("EngineTest")
        End Try
    End Function

    <Theory>
    <InlineData("110", "MailNotify.POP3Plugin")>
    <InlineData("995", "MailNotify.SSLPlugin")>
    <InlineData("143", "MailNotify.IMapPlugin")>
    <InlineData("993", "MailNotify.IMapSSLPlugin")>
    Public Sub EachPluginCountsTheThreeNewMessages(ByVal port As String, ByVal plugin As String)
        Assert.Equal(3, NewMails(port, plugin))
    End Sub

    <Theory>
    <InlineData("110", "MailNotify.POP3Plugin")>
    <InlineData("995", "MailNotify.SSLPlugin")>
    <InlineData("143", "MailNotify.IMapPlugin")>
    <InlineData("993", "MailNotify.IMapSSLPlugin")>
    Public Sub RejectedLoginGivesNoMailWithoutWaitingForTheServer(ByVal port As String, ByVal plugin As String)
        ' The check runs on a worker task so that a connection which never answers fails the
        ' 20-second Wait instead of blocking the run.
        Dim check As Threading.Tasks.Task(Of Integer) = Threading.Tasks.Task.Run(Function() NewMails(port, plugin, Nothing, "wrong"))
        Assert.True(check.Wait(TimeSpan.FromSeconds(20)))
        Assert.Equal(0, check.Result)
    End Sub

    <Fact>
    Public Sub StatusUpdatedRelaysTheServersReplies()
        Dim statuses As New List(Of String)
        NewMails("110", "MailNotify.POP3Plugin", statuses)
        ' "+OK 3" is a POP3 reply reporting three messages, so the status lines must carry the
        ' server's raw replies.
        Assert.Contains(statuses, Function(s) s.StartsWith("RESPONSE :+OK 3 "))
    End Sub

    <Fact>
    Public Sub PortWithoutServerGivesNoMail()
        ' Port 1 has no mail server, so a failed connection must come back as 0 rather than as an
        ' exception.
        Assert.Equal(0, NewMails("1", "MailNotify.POP3Plugin"))
    End Sub
End Class
