' Restore against the FTP server that test.sh starts (tests/App.config: localhost:2121, user alice).
Public Class RestoreTests
    Implements IDisposable

    ''' <summary>
    ''' The server's root folder and the account password come from the environment. The files
    ''' placed in that folder are exactly what the server lists.
    ''' </summary>
    Private Shared ReadOnly FtpRoot As String = Environment.GetEnvironmentVariable("VELTARIX_FTP_ROOT")
    Private Shared ReadOnly Password As String = Environment.GetEnvironmentVariable("VELTARIX_FTP_PASSWORD")
    ''' <summary>
    ''' Each test instance gets a fresh folder on the desktop, so ChooseLocalFolder can find it as a
    ''' child of the folder tree's first node.
    ''' </summary>
    Private ReadOnly local As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "veltarix-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Downloads land in a subfolder named Restore followed by the date in MMddyyyy form. This path
    ''' is worked out once, when the test object is built, and must match the name the program uses
    ''' at download time.
    ''' </summary>
    Private ReadOnly dated As String = Path.Combine(local, "Restore" & Now.ToString("MMddyyyy"))
    Private ReadOnly app As ProgramRunner

    ' Mono's settings provider reads the entry assembly's config, and xunit's test domain has none, so the
    ' host that tests/App.config (telvalinveltarix.Tests.dll.config) sets is handed to My.Settings here.
    Shared Sub New()
        ' ValueXml.InnerText is the setting's raw value exactly as the test assembly's config file
        ' writes it.
        Dim section = CType(Configuration.ConfigurationManager.GetSection("applicationSettings/telvalin.veltarix.My.MySettings"), Configuration.ClientSettingsSection)
        ' The indexer overrides the setting for this process, so the Restore form connects to the
        ' test server's host.
        telvalin.veltarix.My.MySettings.Default("BackupServer") = section.Settings.Get("BackupServer").Value.ValueXml.InnerText
    End Sub

    Public Sub New()
        ' The files give the server a root with two files and two folders, and docs holds a nested
        ' folder. The root lists docs/ photos/ notes.txt readme.txt, and docs lists sub/ a.txt.
        ' Each file contains "content of " plus its relative path, which Restored compares
        ' against.
        For Each name As String In {"readme.txt", "notes.txt", "docs/a.txt", "docs/sub/c.txt", "photos/p.txt"}
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(FtpRoot, name)))
            File.WriteAllText(Path.Combine(FtpRoot, name), "content of " & name)
        Next
        Directory.CreateDirectory(local)
        ' sshgenerated is True so that the key window does not open over the Restore form.
        ProgramRunner.SetRegistry("alice@localhost", "True")
        app = New ProgramRunner()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The program ends first, so no listing or download thread is still using the folders
        ' deleted below.
        app.Dispose()
        ' The server's root folder itself stays and only its content is removed, ready for the
        ' next constructor to fill it again.
        For Each entry As String In Directory.GetDirectories(FtpRoot)
            Directory.Delete(entry, True)
        Next
        Array.ForEach(Directory.GetFiles(FtpRoot), AddressOf File.Delete)
        Directory.Delete(local, True)
    End Sub

    ' Opens Restore from Main's menu, types the password and clicks Connect.
    Private Function Connect(ByVal password As String) As Restore
        Dim main As Main = app.MainWindow()
        ProgramRunner.Run(main, Sub() main.RestoreToolStripMenuItem.PerformClick())
        Dim form As Restore = app.Form(Of Restore)()
        ' This uses Post because an empty password makes the click show a modal box, and Run would
        ' wait on that box forever.
        ProgramRunner.Post(form, Sub()
                                     form.txtpassword.Text = password
                                     form.FTPConnect.PerformClick()
                                 End Sub)
        Return form
    End Function

    ' "status, enabled: folders/ files", the form as a user sees it.
    Private Shared Function State(ByVal form As Restore) As String
        ' The state reads True only when every one of these controls is enabled, so a form that is
        ' still busy or locked after an error shows False.
        Dim controls As Control() = {form.FTPConnect, form.FTPDConnect, form.btnUp, form.btnRefresh, form.btnDelete, form.btnDownload, form.RemoteDirectories, form.RemoteFiles, form.ExpTree1}
        Dim folders = form.RemoteDirectories.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text & "/").OrderBy(Function(s) s)
        Dim files = form.RemoteFiles.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(s) s)
        ' Folders come first, each group sorted. For example, the root gives "Remote listing
        ' complete, True: docs/ photos/ notes.txt readme.txt". With nothing listed, the string
        ' ends in a colon and a space.
        Return form.ftpstatus.Text & ", " & controls.All(Function(c) c.Enabled) & ": " & String.Join(" ", folders.Concat(files))
    End Function

    Private Shared Sub AssertState(ByVal form As Restore, ByVal expected As String)
        ' The result of Eventually is ignored because it only waits. Assert.Equal then reports the
        ' actual state if the wait runs out.
        ProgramRunner.Eventually(form, Function() State(form) = expected)
        Assert.Equal(expected, ProgramRunner.Run(form, Function() State(form)))
    End Sub

    Private Shared Function Node(ByVal form As Restore, ByVal name As String) As TreeNode
        ' First throws if no node has that name, which fails the test at this point.
        Return form.RemoteDirectories.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = name)
    End Function

    ' Downloads land in the desktop's folder made for this test, chosen in the folder tree.
    Private Sub ChooseLocalFolder(ByVal form As Restore)
        ProgramRunner.Run(form, Sub()
                                    ' The first node of the folder tree is taken as the desktop,
                                    ' the parent of this test's local folder.
                                    Dim desktop As TreeNode = form.ExpTree1.Nodes(0)
                                    desktop.Expand()
                                    ' Expand must come first, so that the desktop's child nodes
                                    ' are loaded before one is searched for.
                                    form.ExpTree1.SelectedNode = desktop.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = Path.GetFileName(local))
                                End Sub)
    End Sub

    Private Function Restored(ByVal name As String) As String
        Dim file As String = Path.Combine(dated, name)
        ' A missing file gives "(missing)" instead of an exception, so Eventually conditions can
        ' poll before a download has finished.
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "(missing)")
    End Function

    <Fact>
    Public Sub ConnectListsTheRootAndDoubleClickUpAndRefreshNavigate()
        Dim form As Restore = Connect(Password)
        AssertState(form, "Remote listing complete, True: docs/ photos/ notes.txt readme.txt")

        ' A user's double-click on the folder: the TreeView raises NodeMouseDoubleClick.
        ProgramRunner.Run(form, Sub() GetType(TreeView).GetMethod("OnNodeMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
                                    form.RemoteDirectories, {New TreeNodeMouseClickEventArgs(Node(form, "docs"), MouseButtons.Left, 2, 0, 0)}))
        ' Double-clicking docs must list only its own content and set RemotePath to /docs.
        AssertState(form, "Remote listing complete, True: sub/ a.txt")
        Assert.Equal("/docs", ProgramRunner.Run(form, Function() form.RemotePath.Text))

        ' Up goes from /docs back to the root listing.
        ProgramRunner.Run(form, Sub() form.btnUp.PerformClick())
        AssertState(form, "Remote listing complete, True: docs/ photos/ notes.txt readme.txt")

        ' A file added on the server shows up only after Refresh lists the current folder again.
        File.WriteAllText(Path.Combine(FtpRoot, "new.txt"), "new")
        ProgramRunner.Run(form, Sub() form.btnRefresh.PerformClick())
        AssertState(form, "Remote listing complete, True: docs/ photos/ new.txt notes.txt readme.txt")
    End Sub

    <Fact>
    Public Sub TwoCheckedFilesDownloadIntoTheDatedFolder()
        Dim form As Restore = Connect(Password)
        AssertState(form, "Remote listing complete, True: docs/ photos/ notes.txt readme.txt")
        ChooseLocalFolder(form)
        ProgramRunner.Run(form, Sub()
                                    For Each item As ListViewItem In form.RemoteFiles.Items
                                        item.Checked = True
                                    Next
                                    ' Both root files are checked, so CheckedItems(1) in the wait
                                    ' below is the second one, the last file the download thread
                                    ' reports.
                                    form.btnDownload.PerformClick()
                                End Sub)

        ' The last checked file's status is the download thread's last word.
        ProgramRunner.Eventually(form, Function() form.ftpstatus.Text = "Download of file " & form.RemoteFiles.CheckedItems(1).Text & " complete")
        ' Only files directly inside the dated folder are compared, and they are sorted, so the
        ' download order does not matter.
        Assert.Equal({"notes.txt", "readme.txt"}, Directory.GetFiles(dated).Select(AddressOf Path.GetFileName).OrderBy(Function(s) s))
        Assert.Equal("content of readme.txt", Restored("readme.txt"))
        Assert.Equal("content of notes.txt", Restored("notes.txt"))
    End Sub

    <Fact>
    Public Sub DownloadDirectoryCopiesTheFolderWithItsSubFolder()
        Dim form As Restore = Connect(Password)
        AssertState(form, "Remote listing complete, True: docs/ photos/ notes.txt readme.txt")
        ChooseLocalFolder(form)
        ProgramRunner.Run(form, Sub()
                                    ' Downloading a selected folder copies its content straight
                                    ' into the dated folder: docs/a.txt lands as a.txt and
                                    ' docs/sub/c.txt as sub/c.txt.
                                    form.RemoteDirectories.SelectedNode = Node(form, "docs")
                                    form.btnDownloadDir.PerformClick()
                                End Sub)

        ' The status alone is not enough, because a sub-folder can report success first. The two
        ' files' contents joined together must match as well.
        ProgramRunner.Eventually(form, Function() form.ftpstatus.Text = "Directory Downloaded Successfully" AndAlso Restored("a.txt") & Restored("sub/c.txt") = "content of docs/a.txtcontent of docs/sub/c.txt")
        ' The sub-folder's "Directory Downloaded" can come just before the folder's own, the thread's last status.
        Threading.Thread.Sleep(500)
        Assert.Equal("content of docs/a.txt", Restored("a.txt"))
        Assert.Equal("content of docs/sub/c.txt", Restored("sub/c.txt"))

        ' Again on the same day: the files and the sub-folder's files are fetched anew.
        File.WriteAllText(Path.Combine(FtpRoot, "docs/a.txt"), "new a")
        ' New content on the server shows whether a second download on the same day overwrites the
        ' files already in the dated folder, including those in the sub-folder.
        File.WriteAllText(Path.Combine(FtpRoot, "docs/sub/c.txt"), "new c")
        ProgramRunner.Run(form, Sub() form.btnDownloadDir.PerformClick())
        ProgramRunner.Eventually(form, Function() Restored("a.txt") & Restored("sub/c.txt") = "new anew c")
        Threading.Thread.Sleep(500)
        ' After the pause, the last status must again be the folder's success message.
        Assert.Equal("Directory Downloaded Successfully", ProgramRunner.Run(form, Function() form.ftpstatus.Text))
        Assert.Equal("new a", Restored("a.txt"))
        Assert.Equal("new c", Restored("sub/c.txt"))

        ' A folder gone from the server since the listing ends in an error status.
        Directory.Delete(Path.Combine(FtpRoot, "photos"), True)
        ' The photos node is still in the tree from the earlier listing, even though its folder is
        ' now gone from the server.
        ProgramRunner.Run(form, Sub()
                                    form.RemoteDirectories.SelectedNode = Node(form, "photos")
                                    form.btnDownloadDir.PerformClick()
                                End Sub)
        ' After the error, the listing stays as it was and every control is enabled again.
        AssertState(form, "Error downloading folder from server, True: docs/ photos/ notes.txt readme.txt")
    End Sub

    <Fact>
    Public Sub DeletingCheckedFilesRemovesThemOnTheServer()
        Dim form As Restore = Connect(Password)
        AssertState(form, "Remote listing complete, True: docs/ photos/ notes.txt readme.txt")
        ProgramRunner.Run(form, Sub()
                                    ' Only readme.txt is checked, so notes.txt must survive the
                                    ' delete.
                                    form.RemoteFiles.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "readme.txt").Checked = True
                                    form.btnDelete.PerformClick()
                                End Sub)

        ' After the delete, the form lists the current folder again, this time without readme.txt.
        AssertState(form, "Remote listing complete, True: docs/ photos/ notes.txt")
        Assert.False(File.Exists(Path.Combine(FtpRoot, "readme.txt")))
        Assert.True(File.Exists(Path.Combine(FtpRoot, "notes.txt")))

        ' A file gone from the server since the listing: the refused delete ends in a new listing.
        File.Delete(Path.Combine(FtpRoot, "notes.txt"))
        ProgramRunner.Run(form, Sub()
                                    ' Items(0) is notes.txt, the only file left in the listing,
                                    ' which was already removed on the server.
                                    form.RemoteFiles.Items(0).Checked = True
                                    form.btnDelete.PerformClick()
                                End Sub)
        ' The refused delete leaves no error status behind. The new listing shows the two folders
        ' and no files, so the state ends after the colon.
        AssertState(form, "Remote listing complete, True: docs/ photos/")
    End Sub

    <Fact>
    Public Sub DeletingAFolderRemovesItWithItsContent()
        Dim form As Restore = Connect(Password)
        AssertState(form, "Remote listing complete, True: docs/ photos/ notes.txt readme.txt")
        ProgramRunner.Run(form, Sub()
                                    form.RemoteDirectories.SelectedNode = Node(form, "docs")
                                    ' Delete from the folder menu must remove docs along with sub
                                    ' and its file, and leave photos untouched.
                                    form.DeleteToolStripMenuItem.PerformClick()
                                End Sub)

        AssertState(form, "Remote listing complete, True: photos/ notes.txt readme.txt")
        Assert.False(Directory.Exists(Path.Combine(FtpRoot, "docs")))
        Assert.True(File.Exists(Path.Combine(FtpRoot, "photos/p.txt")))
    End Sub

    <Fact>
    Public Sub AnEmptyPasswordIsRefusedAndAWrongOneEndsInTheErrorStatus()
        ' Connect posts its click, so the modal password box is still open to be answered on the
        ' next line.
        Dim form As Restore = Connect("")
        Assert.Equal("Password Needed: Please provide a valid password to browse remote file system", app.Answer(DialogResult.OK))

        ' Run is enough here: a wrong password shows no box, only a status.
        ProgramRunner.Run(form, Sub()
                                    form.txtpassword.Text = "wrong"
                                    form.FTPConnect.PerformClick()
                                End Sub)
        ' Nothing is listed after a failed connect, so the state ends in a colon and a space.
        AssertState(form, "Error Getting Files, Retry after sometime., True: ")
    End Sub
End Class
