Imports System.Threading

''' <summary>
''' Each test writes the registry values before it starts a fresh program run, because what the
''' program does at start-up depends on them. Disposing the runner closes Main and ends that run.
''' </summary>
Public Class MainTests

    <Fact>
    Public Sub StartWithTheKeyOpensMainAndTheSshKeyWindow()
        ProgramRunner.SetRegistry("alice@localhost", "False")
        Using app As New ProgramRunner()
            Dim main As Main = app.MainWindow()
            ' Waiting for the form is itself the check: with sshgenerated set to False the key
            ' window must open at start-up, and Form throws TimeoutException after about 20
            ' seconds (400 tries 50 ms apart) if it does not.
            app.Form(Of sshkeygen)()

            ' Six is the number of top-level items on the program's menu strip, so any change to
            ' that menu also changes this number.
            Assert.True(ProgramRunner.Run(main, Function() main.Visible AndAlso main.MainMenu.Items.Count = 6))
            Assert.Equal("alice@localhost", ProgramRunner.Run(main, Function() main.UserName))
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutTheSshGeneratedValueOpensTheSshKeyWindow()
        ProgramRunner.SetRegistry("alice@localhost", "False")
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Veltarix", True)
            ' Here the value is missing instead of False, and start-up must still take the same
            ' path and open the key window.
            key.DeleteValue("sshgenerated")
        End Using
        Using app As New ProgramRunner()
            app.Form(Of sshkeygen)()
            Assert.Equal("alice@localhost", ProgramRunner.Run(app.MainWindow(), Function() app.MainWindow().UserName))
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutTheKeySaysInvalidInstallAndCloses()
        ' The False argument stops DeleteSubKeyTree from throwing when the key is already absent.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Veltarix", False)
        Using app As New ProgramRunner()
            ' Answer returns "caption: text", and only the Invalid Install part is checked.
            ' Answering OK closes the box so the program can go on to end.
            Assert.Contains("Invalid Install", app.Answer(DialogResult.OK))
            Assert.True(app.Ended())
        End Using
    End Sub

    <Fact>
    Public Sub GeneratingKeysWritesThePairAndTheWindowStaysShutNextTime()
        Dim keyfile As String = Path.Combine(ProgramRunner.ProgramFolder, "ssh_keys")
        File.Delete(keyfile)
        File.Delete(keyfile & ".pub")
        ProgramRunner.SetRegistry("alice@localhost", "False")
        Using app As New ProgramRunner()
            Dim keygen As sshkeygen = app.Form(Of sshkeygen)()
            ' Run waits for the click handler, and the handler waits for ssh-keygen to exit, so
            ' both key files exist once this call returns.
            ProgramRunner.Run(keygen, Sub() keygen.btnGenerate.PerformClick())

            Assert.StartsWith("ssh-rsa ", File.ReadAllText(keyfile & ".pub"))
            Assert.Contains("PRIVATE KEY", File.ReadAllText(keyfile))
            ' The flag that sshkeygen sets on Main must reach the registry as the string True,
            ' because the next run reads it from there.
            Assert.Equal("True", ProgramRunner.RegistryValue("sshgenerated"))
        End Using
        Using app As New ProgramRunner()
            Dim main As Main = app.MainWindow()
            ' The extra half second on top of MainWindow's own wait lets a key window that opens
            ' late still appear among the MDI children.
            Thread.Sleep(500)
            Assert.Empty(ProgramRunner.Run(main, Function() main.MdiChildren))
        End Using
    End Sub

    <Fact>
    Public Sub HidingClosesTheChildWindowsAndShowBringsMainBack()
        ProgramRunner.SetRegistry("alice@localhost", "True")
        Using app As New ProgramRunner()
            Dim main As Main = app.MainWindow()
            ProgramRunner.Run(main, Sub() main.ContentToolStripMenuItem.PerformClick())
            Dim help As telvalin.veltarix.Help = app.Form(Of telvalin.veltarix.Help)()
            ' The menu click can return before Help is the active child, so the check is polled
            ' for up to ten seconds.
            Assert.True(ProgramRunner.Eventually(main, Function() main.ActiveMdiChild Is help))

            ' Clicking Button1 must hide Main and close every MDI child instead of minimizing the
            ' window.
            ProgramRunner.Run(main, Sub() main.Button1.PerformClick())
            Assert.False(ProgramRunner.Run(main, Function() main.Visible))
            Assert.True(ProgramRunner.Eventually(main, Function() main.MdiChildren.Length = 0))

            ' Show must bring Main back both visible and in the Normal window state.
            ProgramRunner.Run(main, Sub() main.ShowToolStripMenuItem.PerformClick())
            Assert.True(ProgramRunner.Run(main, Function() main.Visible AndAlso main.WindowState = FormWindowState.Normal))
        End Using
    End Sub

    <Fact>
    Public Sub ExitAsksFirstAndNoKeepsTheProgramOpen()
        ProgramRunner.SetRegistry("alice@localhost", "True")
        Using app As New ProgramRunner()
            Dim main As Main = app.MainWindow()
            ' This uses Post, not Run, because the click opens a modal confirmation box and Run
            ' would block until that box closed.
            ProgramRunner.Post(main, Sub() main.Button2.PerformClick())
            Assert.Equal("Confirm Exit: Are you sure you want to exit ?", app.Answer(DialogResult.No))
            Assert.True(ProgramRunner.Run(main, Function() main.Visible))

            ' Exit from the menu asks the same question, and Yes must end the program's thread.
            ProgramRunner.Post(main, Sub() main.ExitToolStripMenuItem.PerformClick())
            app.Answer(DialogResult.Yes)
            Assert.True(app.Ended())
        End Using
    End Sub

    <Fact>
    Public Sub HelpContentAndAboutShowTheirText()
        ProgramRunner.SetRegistry("alice@localhost", "True")
        Using app As New ProgramRunner()
            Dim main As Main = app.MainWindow()
            ProgramRunner.Run(main, Sub() main.ContentToolStripMenuItem.PerformClick())
            Dim help As telvalin.veltarix.Help = app.Form(Of telvalin.veltarix.Help)()
            Assert.Contains("New Backup", ProgramRunner.Run(help, Function() help.txtHelp.Text))

            ProgramRunner.Run(main, Sub() main.AboutToolStripMenuItem.PerformClick())
            Dim about As About = app.Form(Of About)()
            ' The label comes from the assembly's ProductName, so this string must match that
            ' attribute.
            Assert.Equal("Veltarix Backup", ProgramRunner.Run(about, Function() about.lblProduct.Text))
        End Using
    End Sub

    <Fact>
    Public Sub OptionsSavesTheUserNameToTheRegistry()
        ProgramRunner.SetRegistry("alice@localhost", "True")
        Using app As New ProgramRunner()
            Dim main As Main = app.MainWindow()
            ProgramRunner.Run(main, Sub() main.OptionsToolStripMenuItem.PerformClick())
            Dim options As Options = app.Form(Of Options)()
            Assert.Equal("alice@localhost", ProgramRunner.Run(options, Function() options.txtUserName.Text))

            ' The text is set and Save is clicked in one call on the program's thread, so nothing
            ' else runs between the two steps.
            ProgramRunner.Run(options, Sub()
                                           options.txtUserName.Text = "bob@localhost"
                                           options.btnSave.PerformClick()
                                       End Sub)
            ' Save trims the text and stores it through Main.UserName, which must write the
            ' registry at once; the value must also be readable back from Main.
            Assert.Equal("bob@localhost", ProgramRunner.RegistryValue("username"))
            Assert.Equal("bob@localhost", ProgramRunner.Run(main, Function() main.UserName))
        End Using
    End Sub
End Class
