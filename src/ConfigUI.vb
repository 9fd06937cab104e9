''' <summary>
''' Windows form for creating or editing one mail account's settings, which are stored through
''' Configbase keyed by account name. The named constructor loads an existing account into the
''' controls; the parameterless one leaves them blank. UpdatePort keeps the port box and the hidden
''' _CurrentPlugin in step with the SSL and POP3/IMAP choices whenever one of them changes. Save
''' validates the fields and stores them under the name shown; export writes the same values,
''' unvalidated, to a file the user picks.
''' </summary>
Public Class ConfigUI
    'Private variables

    Private Const POP3Plugin As String = "MailNotify.POP3Plugin"
    ''' <summary>
    ''' Plugin names saved as the account's Plugin value; UpdatePort picks one for each pairing of
    ''' SSL on or off with POP3 or IMAP.
    ''' </summary>
    Private Const POP3SSLPlugin As String = "MailNotify.SSLPlugin"
    Private Const IMAPPlugin As String = "MailNotify.IMapPlugin"
    Private Const IMAPSSLPlugin As String = "MailNotify.IMapSSLPlugin"

    ''' <summary>
    ''' Default ports kept as strings because they go straight into the port text box; each matches
    ''' one of the plugins above.
    ''' </summary>
    Private Const POP3Port As String = "110"
    Private Const IMAPPort As String = "143"
    Private Const POP3SSLPort As String = "995"
    Private Const IMAPSSLPort As String = "993"


    ''' <summary>
    ''' Never shown on the form but saved with the account; it starts as the plain POP3 plugin, is
    ''' then overwritten by UpdatePort or LoadSettings, and is read by save and export.
    ''' </summary>
    Private _CurrentPlugin As String = POP3Plugin
    ''' <summary>
    ''' Set only by the named constructor; the parameterless constructor leaves it Nothing and never
    ''' calls LoadSettings.
    ''' </summary>
    Private _CurrentAccount As String

    'Private Methods
    Private Sub LoadSettings()
        'Private local variables
        Dim config As Configbase(Of AccountSettings)
        Dim setting As AccountSettings

        'Initialization of local variables
        config = New Configbase(Of AccountSettings)(_CurrentAccount)
        ' Reads the stored settings for the account named by _CurrentAccount.
        setting = config.ReadSettings
        With setting
            Me.uxAccountName.Text = .AccountName
            Me.uxPassword.Text = .Password
            Me.uxServerIp.Text = .ServerIp
            Me.uxUsername.Text = .Username
            Me.uxSSL.Checked = .IsSSLEnabled

            ' The stored server type is matched by enum name; any type other than POP3 selects
            ' IMAP.
            If [Enum].Parse(GetType(MailServerType), .ServerType) = MailServerType.POP3 Then
                Me.uxPOP3.Checked = True
                Me.uxImap.Checked = False
            Else
                Me.uxPOP3.Checked = False
                Me.uxImap.Checked = True
            End If
            ' Set after the checkboxes: their CheckedChanged runs UpdatePort, which would put the
            ' defaults for the stored type and SSL setting over the loaded port and plugin.
            Me.uxPortNum.Text = .ServerPort
            _CurrentPlugin = .Plugin
        End With
        config = Nothing
        setting = Nothing
    End Sub

    'Public Constructors
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Loads the named account, then locks the name box, because save stores under the text in that
    ''' box and a changed name would write a different entry.
    ''' </summary>
    Public Sub New(ByVal AccountName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _CurrentAccount = AccountName
        Me.LoadSettings()
        Me.uxAccountName.Enabled = False
    End Sub

    Private Sub uxSSL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uxSSL.CheckedChanged
        Me.UpdatePort()
    End Sub

    Private Sub ServerType_CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uxPOP3.CheckedChanged, uxImap.CheckedChanged
        Me.UpdatePort()
    End Sub

    ''' <summary>
    ''' Example: SSL checked with IMAP selected gives port "993" and the IMAP SSL plugin; any port
    ''' the user typed is replaced each time SSL or server type changes.
    ''' </summary>
    Private Sub UpdatePort()
        If Me.uxSSL.Checked Then
            If uxPOP3.Checked Then
                Me.uxPortNum.Text = POP3SSLPort
                _CurrentPlugin = POP3SSLPlugin
            Else
                Me.uxPortNum.Text = IMAPSSLPort
                _CurrentPlugin = IMAPSSLPlugin
            End If
        Else
            If uxPOP3.Checked Then
                Me.uxPortNum.Text = POP3Port
                _CurrentPlugin = POP3Plugin
            Else
                uxPortNum.Text = IMAPPort
                _CurrentPlugin = IMAPPlugin
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, showing a message and focusing that
    ''' field; the password may be left empty.
    ''' </summary>
    Private Sub uxSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uxSave.Click
        'Private variables
        Dim config As Configbase(Of AccountSettings)
        Dim setting As AccountSettings

        'Initialization of local variables
        If uxAccountName.TextLength <= 0 Then
            Utility.ShowMessage("Account name cannot be empty")
            uxAccountName.Focus()
            Exit Sub
        ElseIf uxServerIp.TextLength <= 0 Then
            Utility.ShowMessage("Server name or IP address cannot be empty")
            uxServerIp.Focus()
            Exit Sub
        ElseIf uxPortNum.TextLength <= 0 Then
            Utility.ShowMessage("Port cannot be empty")
            uxPortNum.Focus()
            Exit Sub
        ElseIf Not IsNumeric(uxPortNum.Text) Then
            Utility.ShowMessage("Port should be numeric")
            uxPortNum.Focus()
            Exit Sub
        ElseIf uxUsername.TextLength <= 0 Then
            Utility.ShowMessage("Username cannot be empty")
            uxUsername.Focus()
            Exit Sub
        End If
        ' Values come straight from the controls; ServerType follows the POP3 box, so if it is
        ' unchecked the account is saved as IMAP.
        setting = New AccountSettings
        With setting
            .AccountName = uxAccountName.Text
            .Password = uxPassword.Text
            .ServerIp = uxServerIp.Text
            .ServerPort = uxPortNum.Text
            .Username = uxUsername.Text
            .IsSSLEnabled = uxSSL.Checked
            .Plugin = _CurrentPlugin
            If uxPOP3.Checked Then
                .ServerType = MailServerType.POP3
            Else
                .ServerType = MailServerType.IMAP
            End If
        End With
        'Provide setting save function and call it
        config = New Configbase(Of AccountSettings)(Me.uxAccountName.Text)
        ' The form closes only after this call returns; a failed validation above keeps it open.
        config.SaveSettings(setting)

        'Close the UI
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the current control values, without the checks save makes, to a file chosen by the
    ''' user; cancelling the dialog writes nothing.
    ''' </summary>
    Private Sub uxExportAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uxExportAccount.Click
        'Private variables
        Dim fileName As String = String.Empty
        Dim setting As AccountSettings

        'Initialiazation of variable
        Using fileSelector As New SaveFileDialog()
            With fileSelector
                .AddExtension = True
                .AutoUpgradeEnabled = False
                .CheckPathExists = True
                ' Suggests the account name plus ".config" as the file name.
                .FileName = Me.uxAccountName.Text & ".config"
                .DefaultExt = "config"
                .Filter = "Config Files(*.config)|*.config|All Files(*.*)|*.*"
                .OverwritePrompt = True
                .SupportMultiDottedExtensions = True
                .ValidateNames = True
                .Title = "Export Config"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    fileName = .FileName
                    'Export the config
                    setting = New AccountSettings
                    With setting
                        .AccountName = Me.uxAccountName.Text
                        .Password = Me.uxPassword.Text
                        .ServerIp = Me.uxServerIp.Text
                        .ServerPort = Me.uxPortNum.Text
                        .Username = Me.uxUsername.Text
                        .Plugin = _CurrentPlugin
                        .IsSSLEnabled = uxSSL.Checked
                        If uxPOP3.Checked Then
                            .ServerType = MailServerType.POP3
                        Else
                            .ServerType = MailServerType.IMAP
                        End If
                        ' The settings object writes itself to the chosen path; nothing is stored
                        ' through Configbase here.
                        .SaveConfig(fileName)
                    End With
                End If
            End With
        End Using
    End Sub
End Class
