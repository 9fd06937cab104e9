''' <summary>
''' Contract for a mail checker: set it up from a context dictionary, check one account, then read
''' its count, address and error.
''' </summary>
Public Interface IMailNotifyPlugin
    Event StatusChanged(ByVal Status As String)
    ReadOnly Property Exception() As Exception
    ReadOnly Property NewMailCount() As Integer
    ReadOnly Property EmailAddress() As String
    Sub Initialize(ByVal context As Dictionary(Of String, Object))
    Sub CheckMail(ByVal AccountName As String)
End Interface
