<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ProgramTests
    <Fact>
    Public Sub NotifierPrintsEachAccountsCount()
        EngineTests.StoreAccount("NotifierTest", "143", "MailNotify.IMapPlugin")
        ' Main with no arguments never returns, so it is started as a separate mono process; the
        ' assembly path is quoted in case it contains spaces.
        Dim start As New ProcessStartInfo("mono", """" & GetType(Engine).Assembly.Location & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True}
        Using notifier As Process = Process.Start(start)
            Try
                Dim line As String
                Do
                    line = notifier.StandardOutput.ReadLine()
                Loop Until line Is Nothing OrElse line.StartsWith("NotifierTest:")
                Assert.Equal("NotifierTest: 3 new mail(s)", line)
            Finally
                ' Kill is needed because the notifier never exits by itself.
                notifier.Kill()
                EngineTests.DeleteAccount("NotifierTest")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesOnlyAStoredAccount()
        EngineTests.StoreAccount("ProgramTest", "110", "MailNotify.POP3Plugin")
        ' Delete and edit are called in-process because these branches return.
        Program.Main({"delete", "ProgramTest"})
        Assert.DoesNotContain(Configbase(Of AccountSettings).GetAccounts, Function(a) a.AccountName = "ProgramTest")

        ' An unknown name creates no empty account key.
        Program.Main({"edit", "ProgramTest"})
        ' The name was just deleted, so this edit should only print "No such account" and store
        ' nothing under an empty name.
        Assert.DoesNotContain(Configbase(Of AccountSettings).GetAccounts, Function(a) a.AccountName = String.Empty)
    End Sub
End Class
