Imports System.Net.Sockets
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System

''' <summary>
''' Reports how many messages sit in a POP3 maildrop, over a plain TCP connection. CheckMail reloads
''' the account's settings, then CheckPOP3Inbox reads the greeting and sends USER, PASS, STAT and
''' QUIT, reading one reply line after each of the first three. CheckError treats a reply containing
''' "-ERR" as failure and stops later commands; exceptions are kept in Exception rather than thrown.
''' Status lines, with the password masked, go out through StatusChanged.
''' </summary>
Public Class POP3Plugin : Implements IMailNotifyPlugin
    Private _Exception As Exception
    Private _NewMessageCount As Integer
    Private _AccountName As String = String.Empty
    Dim _Settings As AccountSettings

    Public ReadOnly Property AccountName() As String
        Get
            Return _AccountName
        End Get
    End Property

    Sub CheckMail(ByVal AccountName As String) Implements IMailNotifyPlugin.CheckMail
        ' No check runs without a network, so earlier results stay as they were.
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

        'DATA EXCHANGE
        Try
            With client
                ShowStatus(String.Format("{1}CONNECTING TO THE SERVER :{0}", _Settings.ServerIp, Environment.NewLine))
                ' A non-numeric ServerPort makes Integer.Parse throw; the Catch records it.
                .Connect(_Settings.ServerIp, Integer.Parse(_Settings.ServerPort))
                Dim stream As NetworkStream = .GetStream
                Dim strmWriter As New StreamWriter(stream)
                Dim strmReader As New StreamReader(stream)
                Dim cmd As String
                Dim HasError As Boolean

                'GET SERVER RESPONSE
                HasError = CheckError(strmReader.ReadLine())


                ' Each step below runs only while HasError is False, so the first failure skips
                ' the rest up to QUIT.
                If Not HasError Then
                    'SEND USERNAME
                    cmd = String.Format("USER {0}", _Settings.Username)
                    ShowStatus(String.Format("COMMAND :{0}", cmd))
                    strmWriter.WriteLine(cmd)
                    strmWriter.Flush()
                End If

                'GET SERVER RESPONSE
                If Not HasError Then HasError = CheckError(strmReader.ReadLine)
                If Not HasError Then
                    'SEND PASSWORD
                    cmd = String.Format("PASS {0}", _Settings.Password)
                    ShowStatus("COMMAND : PASS ************")
                    strmWriter.WriteLine(cmd)
                    strmWriter.Flush()
                End If

                'GET SERVER RESPONSE
                If Not HasError Then HasError = CheckError(strmReader.ReadLine)

                If Not HasError Then
                    'SEND STAT COMMAND
                    cmd = "STAT "
                    ShowStatus(String.Format("COMMAND :{0}", cmd))
                    strmWriter.WriteLine(cmd)
                    strmWriter.Flush()
                End If


                'GET SERVER RESPONSE
                If Not HasError Then
                    Dim response As String = strmReader.ReadLine
                    ShowStatus(String.Format("RESPONSE :{0}", response))
                    ' STAT answers "+OK count size"; for "+OK 3 1234" the split gives "+OK", "3",
                    ' "1234" and element 1 parses to 3. STAT counts every message in the maildrop,
                    ' read or not. This reply skips CheckError, so a "-ERR" here makes the split
                    ' or parse throw, which is caught.
                    Dim tmp As String = response.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)(1)
                    _NewMessageCount = Integer.Parse(tmp)
                End If


                ' QUIT is sent even after a failed step, provided nothing threw.
                cmd = "QUIT "
                ShowStatus(String.Format("COMMAND :{0}", cmd))
                strmWriter.WriteLine(cmd)
                strmWriter.Flush()


                strmWriter.Close()
                strmReader.Close()
                stream.Close()
                .Close()
            End With
        Catch ex As Exception
            ErrorHandler(ex)
        Finally
            ' Closes the client also when an exception skipped the closes above.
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
        ShowStatus(String.Format("RESPONSE :{0}", Status))
        Dim HasError As Boolean = False
        Try
            ' Any line without "-ERR", expected or not, counts as success.
            If Status.IndexOf("-ERR") >= 0 Then
                ' The message is the reply's second space-separated word, so "-ERR invalid
                ' password" yields "invalid"; a bare "-ERR" has no second word, and the
                ' IndexOutOfRangeException is stored instead.
                ErrorHandler(New Exception(Status.Split(" "c)(1)))
                HasError = True
            End If
        Catch ex As Exception
            ' Also reached when Status is Nothing, which ReadLine returns once the server closes
            ' the stream.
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
