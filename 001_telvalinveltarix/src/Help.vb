''' <summary>
''' Fills a text box with fixed usage text for each part of the program: key generation, new and
''' edited backup jobs, restore from the server, and how the program hides to the notification area.
''' On load the form moves itself to the top-left corner, and its button closes it. The paragraphs
''' are split by pairs of vbCrLf, so they show as separate blocks only in a multiline text box. The
''' tests look for the phrase New Backup, so that wording must stay.
''' </summary>
Public Class Help

    Private Sub Help_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(0, 0)
        txtHelp.Text = "Veltarix Backup" & vbCrLf & vbCrLf & _
            "Generate SSH Key: makes the key pair that backups log in with. Give the public key, ssh_keys.pub in the program folder, to your backup provider." & vbCrLf & vbCrLf & _
            "New Backup: pick folders in the tree and add them, name the job and choose Daily, Weekly, Monthly or Manual. Submit asks for the Windows account that the scheduled job runs under; a manual job starts at once." & vbCrLf & vbCrLf & _
            "Edit Backup: pick a saved job to change its folders or schedule, or to delete it." & vbCrLf & vbCrLf & _
            "Restore: enter your password and connect to browse the backup server. Check files or pick a folder, select a local folder in the tree and download; the files go into a Restore folder named after today's date. Files and folders can also be deleted from the server." & vbCrLf & vbCrLf & _
            "The minimize button hides the program to the notification area; double click its icon to bring it back. Closing the program does not stop scheduled backups."
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
