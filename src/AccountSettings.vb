Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Settings for one mail account, with a public parameterless constructor and read/write
''' properties, which is what XmlSerializer in SaveConfig needs to write every property out.
''' </summary>
Public Class AccountSettings
    Sub New()

    End Sub
    ''' <summary>
    ''' Every text field starts as String.Empty rather than Nothing, so a new instance serializes
    ''' and compares with empty strings.
    ''' </summary>
    Private _AccountName As String = String.Empty
    Private _Password As String = String.Empty
    Private _ServerIp As String = String.Empty
    ''' <summary>
    ''' The port is kept as text, and tests store and compare it as strings such as "993".
    ''' </summary>
    Private _ServerPort As String = String.Empty
    Private _Username As String = String.Empty
    Private _Plugin As String = String.Empty
    ''' <summary>
    ''' ServerType is a String, so assigning a MailServerType stores its number as text; for
    ''' example, IMAP becomes "1".
    ''' </summary>
    Private _ServerType As String = String.Empty
    Private _IsSSLEnabled As Boolean = False

    Property AccountName() As String
        Get
            Return _AccountName
        End Get
        Set(ByVal value As String)
            _AccountName = value
        End Set
    End Property

    Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property

    Property ServerIp() As String
        Get
            Return _ServerIp
        End Get
        Set(ByVal value As String)
            _ServerIp = value
        End Set
    End Property

    Property ServerPort() As String
        Get
            Return _ServerPort
        End Get
        Set(ByVal value As String)
            _ServerPort = value
        End Set
    End Property

    Property Username() As String
        Get
            Return _Username
        End Get
        Set(ByVal value As String)
            _Username = value
        End Set
    End Property

    Property Plugin() As String
        Get
            Return _Plugin
        End Get
        Set(ByVal value As String)
            _Plugin = value
        End Set
    End Property

    Property ServerType() As String
        Get
            Return _ServerType
        End Get
        Set(ByVal value As String)
            _ServerType = value
        End Set
    End Property

    Property IsSSLEnabled() As Boolean
        Get
            Return _IsSSLEnabled
        End Get
        Set(ByVal value As Boolean)
            _IsSSLEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Writes this instance as XML to fileName. StreamWriter creates or overwrites the file, and
    ''' Using closes it even if Serialize throws.
    ''' </summary>
    Sub SaveConfig(ByVal fileName As String)
        Using writer As New StreamWriter(fileName)
            Dim serializer As New XmlSerializer(GetType(AccountSettings))
            serializer.Serialize(writer, Me)
        End Using
    End Sub
End Class
