''' <summary>
''' Server protocol kinds, where POP3 is 0 and IMAP is 1; these numbers are what ServerType stores
''' as text.
''' </summary>
Public Enum MailServerType
    POP3
    IMAP
End Enum
