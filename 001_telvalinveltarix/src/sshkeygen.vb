Imports System.IO
''' <summary>
''' Makes the key pair that the launcher passes to ssh: ssh_keys and ssh_keys.pub in the
''' program folder. An older pair is replaced.
''' </summary>
Public Class sshkeygen

    Private Sub sshkeygen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(0, 0)
    End Sub

    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        ' ssh-keygen is handed a path of this machine's own form, so it is built with Path.Combine.
        Dim keyfile As String = Path.Combine(Application.StartupPath, "ssh_keys")
        Try
            ' ssh-keygen asks before it overwrites a key, so the older pair goes first.
            File.Delete(keyfile)
            File.Delete(keyfile & ".pub")
            Dim st As New ProcessStartInfo("ssh-keygen", "-q -t rsa -N """" -f """ & keyfile & """")
            st.UseShellExecute = False
            st.CreateNoWindow = True
            st.RedirectStandardError = True
            Dim prc As Process = Process.Start(st)
            Dim errors As String = prc.StandardError.ReadToEnd()
            prc.WaitForExit()
            If prc.ExitCode <> 0 Then
                MessageBox.Show("SSH key generation failed" & vbCr & errors, "VeltaRix", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            Main.SshGenerated = True
            lblStatus.Text = "SSH keys generated." & vbCr & "Public key: " & keyfile & ".pub"
        Catch ex As Exception
            MessageBox.Show("SSH key generation failed" & vbCr & ex.Message, "VeltaRix", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
