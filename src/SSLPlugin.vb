Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.ComponentModel

''' <summary>
''' Reports how many messages sit in a POP3 maildrop, over a TLS connection. CheckMail reloads the
''' account's settings and CheckPOP3Inbox completes the handshake, then reads the greeting and sends
''' USER, PASS, STAT and Quit, one reply line per step, with CheckError halting later commands after
''' a "-ERR" reply. Exceptions are kept in Exception for the caller. No step raises StatusChanged,
''' so listeners get no progress lines from this plugin.
''' </summary>
Public Class SSLPlugin : Implements IMailNotifyPlugin
    Private _Exception As Exception
    Private _NewMessageCount As Integer
    Private _AccountName As String = String.Empty
    Dim _Settings As AccountSettings
    Dim _Worker As New BackgroundWorker

    Public ReadOnly Property AccountName() As String
        Get
            Return _AccountName
        End Get
    End Property

    Sub CheckMail(ByVal AccountName As String) Implements IMailNotifyPlugin.CheckMail
        ' Without a network no check runs and earlier results remain.
        If NetworkInterface.GetIsNetworkAvailable Then
            Dim cfg As New Configbase(Of AccountSettings)(AccountName)
            _Settings = cfg.ReadSettings
            CheckPOP3Inbox()
        End If
    End Sub

    Public ReadOnly Property Exception() As Exception Implements IMailNotifyPlugin.Exception
        Get
            Return _Exception
        End Get
    End Property

    Private Sub ShowStatus(ByVal Status As String)
        RaiseEvent StatusChanged(Status)
    End Sub

    Private Sub CheckPOP3Inbox()
        Dim client As New TcpClient

        Try
            With client
                .Connect(_Settings.ServerIp, Integer.Parse(_Settings.ServerPort))
                Dim stream As New SslStream(.GetStream)
                ' Default certificate checks apply, with ServerIp as the expected host name; a
                ' failure throws and ends in Exception.
                stream.AuthenticateAsClient(_Settings.ServerIp)
                Dim strmWriter As New StreamWriter(stream)
                Dim strmReader As New StreamReader(stream)
                Dim HasError As Boolean

                'get response
                HasError = CheckError(strmReader.ReadLine())
                If Not HasError Then

                    'SEND USERNAME
                    strmWriter.WriteLine(String.Format("USER {0}", _Settings.Username))
                    strmWriter.Flush()
                End If

                ' Reply to USER; PASS goes out only if it holds no "-ERR".
                If Not HasError Then HasError = CheckError(strmReader.ReadLine)
                If Not HasError Then
                    'SEND PASSWORD & GET RESPONSE
                    strmWriter.WriteLine(String.Format("PASS {0}", _Settings.Password))
                    strmWriter.Flush()
                End If

                If Not HasError Then HasError = CheckError(strmReader.ReadLine)

                If Not HasError Then
                    'SEND STAT COMMAND AND GET RESPONSE
                    strmWriter.WriteLine("STAT ")
                    strmWriter.Flush()
                End If

                If Not HasError Then
                    Dim response As String = strmReader.ReadLine
                    ' For "+OK 2 320" the second entry, "2", becomes the count; STAT covers all
                    ' messages in the maildrop. This reply bypasses CheckError, so an "-ERR" here
                    ' throws in the split or parse and is caught.
                    Dim tmp As String = response.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)(1)
                    _NewMessageCount = Integer.Parse(tmp)
                End If

                ' Sent even after a failed step, as long as nothing threw; POP3 keywords are
                ' case-insensitive.
                strmWriter.WriteLine("Quit ")
                strmWriter.Flush()

                strmWriter.Close()
                strmReader.Close()
                stream.Close()
                .Close()
            End With
        Catch ex As Exception
            ErrorHandler(ex)
        Finally
            ' Closes the client even when an exception skipped the closes above.
            client.Close()
        End Try
    End Sub


    Public ReadOnly Property NewMailCount() As Integer Implements IMailNotifyPlugin.NewMailCount
        Get
            Return _NewMessageCount
        End Get
    End Property

    Public Sub Initialize(ByVal context As System.Collections.Generic.Dictionary(Of String, Object)) Implements IMailNotifyPlugin.Initialize
    End Sub

    Private Sub ErrorHandler(ByVal ex As Exception)
        _Exception = ex
    End Sub

    Private Function CheckError(ByVal Status As String) As Boolean
        Dim HasError As Boolean = False
        Try
            ' Any line without "-ERR" passes; on a match the message is the second space-separated
            ' word, "invalid" for "-ERR invalid password", and with no second word the
            ' IndexOutOfRangeException is stored instead.
            If Status.IndexOf("-ERR") >= 0 Then
                'ERROR
                ErrorHandler(New Exception(Status.Split(" "c)(1)))
                HasError = True
            End If
        Catch ex As Exception
            ' Also reached for a Nothing reply, which ReadLine returns when the stream ends.
            ErrorHandler(ex)
            HasError = True
        End Try
        Return HasError
    End Function

    'interface reference
    Public Event StatusChanged(ByVal Status As String) Implements IMailNotifyPlugin.StatusChanged

    Public ReadOnly Property EmailAddress() As String Implements IMailNotifyPlugin.EmailAddress
        Get
            Return String.Empty
        End Get
    End Property
End Class
