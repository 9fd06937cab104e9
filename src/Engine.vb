''' <summary>
''' Checks one account for new mail through the plugin class named in its settings, read once in the
''' constructor. Each NewMails read builds a fresh plugin, runs its check and relays status lines as
''' StatusUpdated.
''' </summary>
Public Class Engine

    Private _Settings As AccountSettings
    Private _AccountName As String
    Public Event StatusUpdated(ByVal status As String)
    Public Sub New(ByVal account As String)
        Dim cfg As New Configbase(Of AccountSettings)(account)
        _Settings = cfg.ReadSettings
        _AccountName = account
    End Sub

    Private Function LoadPlugin() As IMailNotifyPlugin
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        ' The name must be a full type name in this assembly, case ignored; an unknown name yields
        ' Nothing, and AddHandler in NewMails then throws.
        Return DirectCast(asm.CreateInstance(_Settings.Plugin, True), IMailNotifyPlugin)
    End Function

    Public ReadOnly Property NewMails() As Integer
        Get
            Dim messages As Integer = 0
            Dim plugin As IMailNotifyPlugin = LoadPlugin()
            AddHandler plugin.StatusChanged, AddressOf Me.StatusChanged
            plugin.Initialize(Nothing)

            plugin.CheckMail(_AccountName)
            If plugin.Exception Is Nothing Then
                messages = plugin.NewMailCount
            End If
            Return messages
        End Get
    End Property

    Private Sub StatusChanged(ByVal Status As String)
        RaiseEvent StatusUpdated(Status)
    End Sub
End Class
