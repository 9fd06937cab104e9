''' <summary>
''' Command-line entry point. With no arguments it polls every stored account in an endless loop,
''' printing each new-mail count, optionally playing a sound, and sleeping between rounds. "add",
''' "edit NAME" and "delete NAME" open the account dialog or remove an account; any other arguments
''' print usage.
''' </summary>
Module Program
    Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        If args.Length = 0 Then
            ' Options are read once before the loop, so options saved while polling take effect
            ' only after a restart.
            Dim settings As Options = New Configbase(Of Options)().ReadSettings
            Do
                ' Accounts are listed again on each round, so added or deleted accounts take
                ' effect on the next pass.
                For Each account As AccountSettings In Configbase(Of AccountSettings).GetAccounts
                    Dim checker As New Engine(account.AccountName)
                    AddHandler checker.StatusUpdated, AddressOf Console.WriteLine
                    Dim count As Integer = checker.NewMails
                    Console.WriteLine("{0}: {1} new mail(s)", account.AccountName, count)
                    If count > 0 AndAlso settings.Playsound Then My.Computer.Audio.Play(settings.WavFile)
                Next
                ' TimeInterval counts minutes; a value of 7 sleeps seven minutes. Nothing leaves
                ' this loop.
                Threading.Thread.Sleep(TimeSpan.FromMinutes(settings.TimeInterval))
            Loop
        ElseIf args.Length = 1 AndAlso args(0) = "add" Then
            Dim dialog As New ConfigUI()
            dialog.ShowDialog()
        ElseIf args.Length = 2 AndAlso (args(0) = "edit" OrElse args(0) = "delete") Then
            ' The name is checked first, so an unknown name only prints a message, with no dialog
            ' and no deletion.
            If Not Configbase(Of AccountSettings).GetAccounts.Exists(Function(a) a.AccountName = args(1)) Then
                Console.WriteLine("No such account: {0}", args(1))
            ElseIf args(0) = "edit" Then
                Dim dialog As New ConfigUI(args(1))
                dialog.ShowDialog()
            Else
                Dim config As New Configbase(Of AccountSettings)()
                config.DeleteAccount(args(1))
            End If
        Else
            Console.WriteLine("Usage: MailNotify.exe [add | edit NAME | delete NAME]")
        End If
    End Sub
End Module
