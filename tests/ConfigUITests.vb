''' <summary>
''' Drives the account dialog through its controls and checks what pressing Save stores. Each test
''' builds or loads an account named DialogTest, clicks uxSave through SavedByOK, reads the result
''' back through Configbase, and deletes DialogTest in Finally. One test checks the XML export of
''' AccountSettings.SaveConfig instead.
''' </summary>
Public Class ConfigUITests
    ''' <summary>Clicks OK and reads back what the dialog stored.</summary>
    Private Shared Function SavedByOK(ByVal dialog As ConfigUI) As AccountSettings
        ' The dialog is shown first because PerformClick raises Click only on a button that can be
        ' selected, which requires it to be visible.
        dialog.Show()
        dialog.uxSave.PerformClick()
        ' Reading by "DialogTest" relies on every test storing its account under that same name.
        Return New Configbase(Of AccountSettings)("DialogTest").ReadSettings
    End Function

    ''' <summary>
    ''' Only the name, server and username are filled in; port, plugin and type are left for the
    ''' dialog to derive.
    ''' </summary>
    Private Shared Function NewAccountDialog() As ConfigUI
        Dim dialog As New ConfigUI()
        dialog.uxAccountName.Text = "DialogTest"
        dialog.uxServerIp.Text = "localhost"
        dialog.uxUsername.Text = "test"
        Return dialog
    End Function

    <Fact>
    Public Sub NewImapSSLAccountSavesPort993AndItsPlugin()
        Dim dialog As ConfigUI = NewAccountDialog()
        ' IMAP with SSL is expected to give port 993, the IMapSSLPlugin and ServerType "1", which
        ' is the number of MailServerType.IMAP.
        dialog.uxImap.Checked = True
        dialog.uxSSL.Checked = True
        Try
            Dim saved As AccountSettings = SavedByOK(dialog)
            Assert.Equal("993", saved.ServerPort)
            Assert.Equal("MailNotify.IMapSSLPlugin", saved.Plugin)
            Assert.Equal("1", saved.ServerType)
            Assert.True(saved.IsSSLEnabled)
        Finally
            EngineTests.DeleteAccount("DialogTest")
        End Try
    End Sub

    <Fact>
    Public Sub NewAccountWithTypeUntouchedIsSavedAsPOP3()
        ' No protocol box is touched, so the expected defaults are POP3: type "0", port 110.
        Dim dialog As ConfigUI = NewAccountDialog()
        Try
            Dim saved As AccountSettings = SavedByOK(dialog)
            Assert.Equal("0", saved.ServerType)
            Assert.Equal("110", saved.ServerPort)
            Assert.Equal("MailNotify.POP3Plugin", saved.Plugin)
        Finally
            EngineTests.DeleteAccount("DialogTest")
        End Try
    End Sub

    <Fact>
    Public Sub StoredPortIsShownAndSavedUnchanged()
        ' Port 109 differs from the POP3 default of 110, so reading 109 after Save shows that the
        ' dialog kept the stored port rather than deriving one.
        EngineTests.StoreAccount("DialogTest", "109", "MailNotify.POP3Plugin")
        Try
            Dim dialog As New ConfigUI("DialogTest")
            Assert.Equal("109", dialog.uxPortNum.Text)
            Assert.True(dialog.uxPOP3.Checked)
            ' When an existing account is edited, the name field is locked, since it is the name
            ' the account is stored under.
            Assert.False(dialog.uxAccountName.Enabled)
            Dim saved As AccountSettings = SavedByOK(dialog)
            Assert.Equal("109", saved.ServerPort)
            Assert.Equal("MailNotify.POP3Plugin", saved.Plugin)
        Finally
            EngineTests.DeleteAccount("DialogTest")
        End Try
    End Sub

    <Fact>
    Public Sub ExportWritesTheFields()
        Dim file As String = Path.GetTempFileName()
        Try
            Dim settings As New AccountSettings With {.AccountName = "Exported", .ServerIp = "localhost", .ServerPort = "143",
                .Username = "test", .Password = "test", .Plugin = "MailNotify.IMapPlugin", .ServerType = MailServerType.IMAP}
            settings.SaveConfig(file)
            Dim text As String = System.IO.File.ReadAllText(file)
            ' Only containment is checked, so the test does not depend on element order or XML
            ' layout.
            For Each value In {"Exported", "localhost", "143", "MailNotify.IMapPlugin"}
                Assert.Contains(value, text)
            Next
        Finally
            System.IO.File.Delete(file)
        End Try
    End Sub
End Class
