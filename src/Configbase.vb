Imports Microsoft.Win32
Imports System.Reflection
Imports Microsoft.VisualBasic

''' <summary>
''' Persists the public properties of T as string values under the current user's Software registry
''' key and rebuilds a T from them by reflection. One constructor targets a shared Settings subkey,
''' the other a subkey named after an account under Accounts; both open the key chain from Software
''' down and keep it in fields. SaveSettings and ReadSettings work through that chain and then close
''' the Settings key, so each save or read needs a fresh instance.
''' </summary>
Public Class Configbase(Of T As New)
    Private _SoftwareKey As RegistryKey
    Private _MailNotifyKey As RegistryKey
    Private _Settings As RegistryKey
    Private _Accounts As RegistryKey

    Public Sub New()
        ' Writable, so CreateSubKey can add missing subkeys below.
        _SoftwareKey = Registry.CurrentUser.OpenSubKey("Software", True)
        _MailNotifyKey = _SoftwareKey.CreateSubKey("MailNotify")
        _Settings = _MailNotifyKey.CreateSubKey("Settings")
    End Sub

    Public Sub New(ByVal account As String)
        _SoftwareKey = Registry.CurrentUser.OpenSubKey("Software", True)
        _MailNotifyKey = _SoftwareKey.CreateSubKey("MailNotify")
        _Accounts = _MailNotifyKey.CreateSubKey("Accounts")
        _Settings = _Accounts.CreateSubKey(account)
    End Sub

    Public Sub DeleteAccount(ByVal account As String)
        _SoftwareKey = Registry.CurrentUser.OpenSubKey("Software", True)
        _MailNotifyKey = _SoftwareKey.CreateSubKey("MailNotify")
        _Accounts = _MailNotifyKey.CreateSubKey("Accounts")
        ' Passing False makes deleting an account that does not exist a no-op rather than an
        ' error.
        _Accounts.DeleteSubKey(account, False)
    End Sub
    Public Sub SaveSettings(ByVal Settings As T)
        Dim propText As String = String.Empty

        For Each prop As PropertyInfo In Settings.GetType().GetProperties()
            If prop.CanRead Then
                ' Properties come from the runtime type; one holding Nothing makes ToString throw.
                propText = prop.GetValue(Settings, Nothing).ToString
                _Settings.SetValue(prop.Name, propText)
            End If
        Next
        _Settings.Close()
        _MailNotifyKey.Close()
        _SoftwareKey.Close()
    End Sub

    Public Function ReadSettings() As T
        Dim cfg As New T

        For Each prop As PropertyInfo In GetType(T).GetProperties
            If prop.CanWrite Then
                Dim s As Object = _Settings.GetValue(prop.Name)

                If s IsNot Nothing Then
                    ' A missing value keeps T's default; a stored "5" becomes 5 for an Integer
                    ' property, while text that cannot convert throws.
                    prop.SetValue(cfg, Convert.ChangeType(s, prop.PropertyType), Nothing)
                End If
            End If
        Next
        _Settings.Close()
        If _Accounts IsNot Nothing Then _Accounts.Close()
        _MailNotifyKey.Close()
        _SoftwareKey.Close()
        Return cfg
    End Function

    Public Shared Function GetAccounts() As List(Of T)
        Dim configs As New List(Of T)

        Dim soft As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
        Dim MailNotify As RegistryKey = soft.CreateSubKey("MailNotify")
        Dim accounts As RegistryKey = MailNotify.CreateSubKey("Accounts")
        For Each Account As String In accounts.GetSubKeyNames
            Dim cfg As New Configbase(Of T)(Account)
            configs.Add(cfg.ReadSettings)
        Next
        accounts.Close()
        MailNotify.Close()
        soft.Close()
        Return configs
    End Function
End Class
