''' <summary>
''' Round-trips one AccountSettings through Configbase. It saves the account under its name, reads
''' it back with a new Configbase, and compares every public property. It also checks that
''' GetAccounts lists the account before DeleteAccount and no longer lists it afterwards.
''' </summary>
Public Class ConfigbaseTests
    <Fact>
    Public Sub AccountSavedReadsBackIsListedAndDeleted()
        Dim stored As New AccountSettings With {.AccountName = "ConfigbaseTest", .Password = "secret", .ServerIp = "localhost",
            .ServerPort = "995", .Username = "test", .Plugin = "MailNotify.SSLPlugin", .ServerType = MailServerType.POP3, .IsSSLEnabled = True}
        Dim config As New Configbase(Of AccountSettings)("ConfigbaseTest")
        config.SaveSettings(stored)

        Dim read As AccountSettings = New Configbase(Of AccountSettings)("ConfigbaseTest").ReadSettings
        ' Properties are compared by reflection, so a property added to AccountSettings is covered
        ' without editing this test.
        For Each prop In GetType(AccountSettings).GetProperties()
            Assert.Equal(prop.GetValue(stored), prop.GetValue(read))
        Next
        Assert.Contains(Configbase(Of AccountSettings).GetAccounts, Function(a) a.AccountName = "ConfigbaseTest")

        config.DeleteAccount("ConfigbaseTest")
        Assert.DoesNotContain(Configbase(Of AccountSettings).GetAccounts, Function(a) a.AccountName = "ConfigbaseTest")
    End Sub
End Class
