Imports System.Windows.Forms

''' <summary>
''' Shows a message in an OK box with exclamation icon and application title.
''' </summary>
Public Class Utility
    Shared Sub ShowMessage(ByVal message As String)
        MessageBox.Show(message, My.Resources.UI.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
End Class
