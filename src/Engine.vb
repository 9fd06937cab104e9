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
        Dim mc As IMailNotifyPlugin = DirectCast(asm.CreateInstance(_Settings.Plugin, True), IMailNotifyPlugin)
        Return mc
    End Function

    Public ReadOnly Property NewMails() As Integer
        Get
            Dim messages As Integer = 0
            Dim pi As IMailNotifyPlugin = LoadPlugin()
            AddHandler pi.StatusChanged, AddressOf Me.StatusChanged
            pi.Initialize(Nothing)

            pi.CheckMail(_AccountName)
            If pi.Exception Is Nothing Then
                messages = pi.NewMailCount
            End If
            Return messages
        End Get
    End Property

    Private Sub StatusChanged(ByVal Status As String)
        RaiseEvent StatusUpdated(Status)
    End Sub
End Class
