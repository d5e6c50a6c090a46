''' <summary>
''' Asks for the account that a scheduled job runs under. OK and Cancel close the dialog
''' through their DialogResult; the schedule forms read txtUserName and txtPassword.
''' </summary>
Public Class LoginInfo

End Class
