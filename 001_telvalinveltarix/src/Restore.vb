Imports Utilities.FTP
Imports System.IO
''' <summary>
''' Restore form. All remote work runs on background threads, and every change to controls goes back
''' through the Invoke wrappers in the region below.
''' </summary>
Public Class Restore
    Dim ftp As FTPclient
    ''' <summary>
    ''' Current remote folder. Root is "/", and deeper paths have no trailing slash, such as
    ''' "/docs/x". The navigation handlers rely on this form.
    ''' </summary>
    Private currentdirectory As String = "/"
    ''' <summary>
    ''' Remote paths from the checked list items. A click handler fills this on the UI thread, and
    ''' the worker thread it starts then reads it.
    ''' </summary>
    Protected files As ArrayList

#Region "Asynchronous Updates to Gui"

    Private Delegate Sub NewFileDelegate(ByVal item As ListViewItem)
    Private Delegate Sub NewDirectoryDelegate(ByVal item As TreeNode)
    Private Delegate Sub StatusDelegate(ByVal msg As String)
    Private Delegate Sub ClearContentDelegate()
    Private Delegate Sub ActivateControlDelegate()
    Private Delegate Sub DeActivateControlDelegate()


    ''' <summary>
    ''' These private events are raised from worker threads. Handlers run on the raising thread, so
    ''' each handler forwards to a wrapper that marshals to the UI thread.
    ''' </summary>
    Private Event NewDirectory(ByVal item As TreeNode)
    Private Event NewFile(ByVal item As ListViewItem)
    Private Event Status(ByVal msg As String)
    Private Event ActivateControlE()
    Private Event DeActivateControlE()
    Private Event ClearContent()

    Private Sub Clear_Content()
        'Allow clear content to be called from any thread
        If Me.InvokeRequired Then
            'Invoke a new delegate instance to update information
            'on this thread
            Dim d As New ClearContentDelegate(AddressOf Clear_Content)
            ' Invoke is synchronous, so the worker waits until the UI update is done. This keeps
            ' status lines, clears and added items in the order they were raised.
            Me.Invoke(d)
        Else
            ' Clear_Content events have been routed back to this thread
            Me.RemoteFiles.Clear()
            Me.RemoteDirectories.Nodes.Clear()

        End If
    End Sub
    Private Sub ActivateControlsEvent()
        'Allow controls to be activated from any thread
        If Me.InvokeRequired Then
            'Invoke a new delegate instance to update information
            'on this thread
            Dim d As New ActivateControlDelegate(AddressOf ActivateControlsEvent)
            Me.Invoke(d)
        Else
            ' Control activation events are firing on the proper thread

            ' Enable Controls Here
            Me.FTPDConnect.Enabled = True
            Me.btnDelete.Enabled = True
            Me.btnDownload.Enabled = True
            Me.btnRefresh.Enabled = True
            Me.btnUp.Enabled = True
            Me.RemoteDirectories.Enabled = True
            Me.RemoteFiles.Enabled = True
            Me.ExpTree1.Enabled = True
            Me.FTPConnect.Enabled = True
        End If
    End Sub
    Private Sub DeActivateControlsEvent()
        'Allow controls to be deactivated from any thread
        If Me.InvokeRequired Then
            'Invoke a new delegate instance to update information
            'on this thread
            Dim d As New DeActivateControlDelegate(AddressOf DeActivateControlsEvent)
            Me.Invoke(d)
        Else
            ' Control deactivation events are firing on the proper thread

            ' Disable Controls here
            Me.FTPDConnect.Enabled = False
            Me.btnDelete.Enabled = False
            Me.btnDownload.Enabled = False
            Me.btnRefresh.Enabled = False
            Me.btnUp.Enabled = False
            Me.RemoteDirectories.Enabled = False
            Me.RemoteFiles.Enabled = False
            Me.ExpTree1.Enabled = False
            Me.FTPConnect.Enabled = False
        End If
    End Sub

    Private Sub StatusUpdate(ByVal msg As String)
        'Allow status updates to be called from any thread
        If Me.InvokeRequired Then
            'Invoke a new delegate instance to update information
            'on this thread
            Dim d As New StatusDelegate(AddressOf StatusUpdate)
            Me.Invoke(d, New Object() {msg})
        Else
            ' Status updates have been routed back to this thread
            'Perform any control updates here
            ftpstatus.Text = msg
        End If
    End Sub

    Private Sub CreateNewDirectory(ByVal item As TreeNode)
        'Allow NewDirectory events to be raised from any thread
        If Me.InvokeRequired Then
            'Invoke a new delegate instance to update information
            'on this thread
            Dim d As New NewDirectoryDelegate(AddressOf CreateNewDirectory)
            Me.Invoke(d, New Object() {item})
        Else
            ' NewDirectory events have been routed back to this thread
            'Insert new directory into the remote directory list
            RemoteDirectories.Nodes.Add(item)
        End If
    End Sub

    Private Sub CreateNewFile(ByVal item As ListViewItem)
        'Allow NewFile events to be raised from any thread
        If Me.InvokeRequired Then
            'Invoke a new delegate instance to update information
            'on this thread
            Dim d As New NewFileDelegate(AddressOf CreateNewFile)
            Me.Invoke(d, New Object() {item})
        Else
            ' NewFile events have been routed back to this thread
            'Insert new file into RemoteFileList
            RemoteFiles.Items.Add(item)

        End If
    End Sub


#End Region

    Private Sub Restore_ActivateControlE() Handles Me.ActivateControlE
        ActivateControlsEvent()
    End Sub

    Private Sub Restore_ClearContent() Handles Me.ClearContent
        Clear_Content()
    End Sub

    Private Sub Restore_DeActivateControlE() Handles Me.DeActivateControlE
        DeActivateControlsEvent()
    End Sub

    Private Sub Restore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(0, 0)
        Me.txtpassword.Focus()
    End Sub


#Region "File Delete,Creatation and Updation"
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub InitiateConnection(ByVal HostName As String, ByVal UserName As String, ByVal Password As String)
        Try
            _HostName = HostName
            _Password = Password
            ' The user name is cut at its last "@", so "user@host" becomes "user". A name without
            ' "@" makes Remove throw, and that lands in the Catch below.
            _UserName = GetUser(UserName)
            ftp = New FTPclient(HostName, _UserName, _Password)
        Catch ex As Exception
            MsgBox("Error")
        End Try
    End Sub
    Private Sub InitiateConnection()
        ' Same as the overload above, but it takes the stored properties. Username must contain
        ' "@" here too, and nothing catches the exception if it does not.
        ftp = New FTPclient(Me.Hostname, GetUser(Me.Username), Me.Pasword)
    End Sub
    Private Function GetUser(ByVal name As String) As String
        name = name.Remove(name.LastIndexOf("@"), name.Length - name.LastIndexOf("@"))
        Return name
    End Function
    Private _HostName As String
    Private _UserName As String
    Private _Password As String

    Public Property Hostname() As String
        Get
            Return _HostName
        End Get
        Set(ByVal value As String)
            _HostName = value
        End Set
    End Property

    Public Property Username() As String
        Get
            Return _UserName
        End Get
        Set(ByVal value As String)
            _UserName = value
        End Set
    End Property

    Public Property Pasword() As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property
    Private Sub btnConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FTPConnect.Click
        If ErrorCheck() Then
            InitiateConnection(My.Settings.BackupServer, Main.UserName, txtpassword.Text.Trim)
            Dim list As Threading.Thread = New Threading.Thread(AddressOf GetList)
            list.Start()
        End If

    End Sub
    Private Function ErrorCheck() As Boolean
        ' A password of only spaces is rejected, because the connect handler passes the trimmed
        ' text.
        If String.IsNullOrEmpty(Me.txtpassword.Text.Trim) Then
            MessageBox.Show("Please provide a valid password to browse remote file system", "Password Needed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Runs on a worker thread. Every UI change goes through raised events, so this method never
    ''' touches controls directly.
    ''' </summary>
    Private Sub GetList()
        ' Disable the UI
        RaiseEvent DeActivateControlE()

        ' About a story about sequencing...
        Threading.Thread.Sleep(1800)

        RaiseEvent Status("Getting remote file system details")

        RaiseEvent ClearContent()

        Try
            For Each file As FTPfileInfo In ftp.ListDirectoryDetail(currentdirectory)
                If file.FileType = FTPfileInfo.DirectoryEntryTypes.Directory Then
                    ' Create object to represent new directory to insert in the RemoteDirectories list
                    Dim tmp As New TreeNode()
                    tmp.Text = file.NameOnly

                    'Node that represents the root directory
                    If (file.Path <> "/") Then
                        ' A child of a non-root folder, such as Path "/a" and name "b", gets the
                        ' tag "/a/b". A child of the root takes the Else branch and gets "/b", so
                        ' no "//" appears.
                        tmp.Tag = file.Path & "/" & tmp.Text
                    Else
                        'Node that represents the sub child directories of the root directory
                        tmp.Tag = file.Path & tmp.Text

                    End If

                    ' Fire NewDirectory event
                    RaiseEvent NewDirectory(tmp)

                ElseIf file.FileType = FTPfileInfo.DirectoryEntryTypes.File And Not String.IsNullOrEmpty(file.Path) Then
                    'If fileNode( it is a valid  subject node file present inside a directory

                    Dim tmp As New ListViewItem

                    'Set the text to the short file name from the FTEfileinfo object
                    tmp.Text = file.FullName.Replace(file.Path, "")
                    'Node that represents the complete path of the file
                    If (file.Path <> "/") Then
                        'Tag of a node that represents all other directories
                        tmp.Tag = file.Path & "/" & tmp.Text
                    Else
                        'Tag of a node that represents a root directory
                        tmp.Tag = file.Path & tmp.Text
                    End If

                    'Fire New File Event.
                    If Not String.IsNullOrEmpty(tmp.Text) Then RaiseEvent NewFile(tmp)
                End If
            Next

            RaiseEvent Status("Remote listing complete")
        Catch ex As Exception
            RaiseEvent Status("Error Getting Files, Retry after sometime.")
        End Try

        ' Controls are re-enabled after both a successful listing and a failed one.
        RaiseEvent ActivateControlE()
    End Sub
    Private Sub btnRemoteBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' Disable the UI
        RaiseEvent DeActivateControlE()

        ' Go up one directory
        If currentdirectory.LastIndexOf("/") > 0 Then
            ' Go up one level. "/a/b" becomes "/a". For "/a" the last slash is at index 0, so the
            ' Else branch sets "/".
            currentdirectory = currentdirectory.Substring(0, currentdirectory.LastIndexOf("/"))
        Else
            currentdirectory = "/"
        End If
        RemotePath.Text = currentdirectory

        'Clear the lists
        RemoteFiles.Items.Clear()
        RemoteDirectories.Nodes.Clear()

        ' Call get list to populate the lists
        Dim list As Threading.Thread = New Threading.Thread(AddressOf GetList)
        list.Start()
   
    End Sub
    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        'Clear the lists
        RemoteFiles.Items.Clear()
        RemoteDirectories.Nodes.Clear()

        ' Call get list to populate the lists
        Dim list As Threading.Thread = New Threading.Thread(AddressOf GetList)
        list.Start()
    End Sub

    Private Sub RemoteDirectories_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles RemoteDirectories.NodeMouseDoubleClick
        ' Disable the UI
        RaiseEvent DeActivateControlE()

        ' Append the selected directory to the current directory
        If (Not currentdirectory = "/") Then
            ' Go down one level. "/docs" plus "x" gives "/docs/x". At the root, "/" plus "docs"
            ' gives "/docs" with no doubled slash.
            currentdirectory = currentdirectory & "/" & e.Node.Text
        Else
            currentdirectory = currentdirectory & e.Node.Text
        End If

        ' Update the status
        RemotePath.Text = currentdirectory

        'Clear the lists
        RemoteDirectories.Nodes.Clear()
        RemoteFiles.Items.Clear()

        'GetList() - Call getlist() to refresh the content 
        Dim list As Threading.Thread = New Threading.Thread(AddressOf GetList)
        list.Start()
    End Sub

    Private Sub Restore_NewDirectory(ByVal item As System.Windows.Forms.TreeNode) Handles Me.NewDirectory
        CreateNewDirectory(item)
    End Sub

    Private Sub Restore_NewFile(ByVal item As System.Windows.Forms.ListViewItem) Handles Me.NewFile
        CreateNewFile(item)
    End Sub

    Private Sub Restore_Status(ByVal msg As String) Handles Me.Status
        StatusUpdate(msg)
    End Sub

    Private Sub DeleteToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem2.Click, btnDelete.Click

        ' Make sure a file is selected
        If (RemoteFiles.CheckedItems.Count > 0) Then
            Try
                ' Delete the selected files
                files = New ArrayList
                ' Tags are collected here on the UI thread, because the delete thread must not
                ' read the ListView.
                For Each item As ListViewItem In RemoteFiles.CheckedItems
                    files.Add(item.Tag)
                Next
                Dim tmp As New Threading.Thread(AddressOf DeleteFiles)

                tmp.Start()
            Catch ex As Exception
                RaiseEvent Status("Error deleting file from server")
            End Try
        Else
            MessageBox.Show("No remote file is selected for deletion", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub DeleteFiles()
        RaiseEvent DeActivateControlE()
        RaiseEvent Status("Deletion of files started")

        ' The first refused delete stops the rest; the refresh below runs in both cases.
        Try
            For Each item As String In files
                ftp.FtpDelete(item)
            Next

            ' GetList runs on this same thread, so the refresh starts only after every delete has
            ' been sent. GetList also re-enables the controls.
            RaiseEvent Status("Selected files deleted")
        Catch ex As Exception
            RaiseEvent Status("Error deleting file from server")
        End Try

        ' Refresh the directory
        GetList()
    End Sub

#End Region

#Region "File Download"
    Private expselecteditem As ExpTreeLib.CShItem
    Private Sub CopyToLocalFileSystemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToLocalFileSystemToolStripMenuItem.Click, btnDownload.Click
        If (RemoteFiles.CheckedItems.Count > 0) Then
            files = New ArrayList
            RaiseEvent Status("Generating file list")

            If files.Count > 0 Then files.Clear()

            ' Get the selected files
            For Each item As ListViewItem In RemoteFiles.CheckedItems
                files.Add(item.Tag)
            Next
            ' The local target is captured on the UI thread, because CopyLocal runs on a worker
            ' and reads only this field.
            expselecteditem = ExpTree1.SelectedItem
            Dim tmp As New Threading.Thread(AddressOf CopyLocal)
            tmp.Start()
        Else
            MessageBox.Show("No remote file is selected for download", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub
    Private Sub CopyLocal()

        ' Sleep in this thread for 1.8 seconds
        Threading.Thread.Sleep(1800)

        Try
            ' Initialize a shell folder object to the current selected folder in the file system
            Dim selectedfolder As String = expselecteditem.Path
            ' Month and day have two digits each, so month 1 day 12 and month 11 day 2 of the same
            ' year give different folder names.
            Dim subfoldername As String = "Restore" & DateTime.Now.ToString("MMddyyyy")
            'Name of the folder to be used.

            If String.Equals("::{00021400-0000-0000-c000-000000000046}", selectedfolder) = True Then
                'Desktop
                selectedfolder = My.Computer.FileSystem.SpecialDirectories.Desktop
            ElseIf String.Equals("::{21EC2020-3AEA-1069-A2DD-08002B30309D}", selectedfolder) = True Then
                'System Path
                MessageBox.Show("Invalid Path, System Folder", "File Download Error")
                Exit Sub
            ElseIf String.Equals("::{F02C1A0D-BE21-4350-88B0-7367FC96EF3C}", selectedfolder) = True Then
                'Network Path
                MessageBox.Show("Invalid Path, Network Folder", "File Download Error")
                Exit Sub
            ElseIf String.Equals("::{20D04FE0-3AEA-1069-A2D8-08002B30309D}", selectedfolder) = True Then
                'My Computer
                MessageBox.Show("Invalid Path, Select a drive", "File Download Error")
                Exit Sub
            End If
            'Concatenating folder name
            selectedfolder = selectedfolder + "\" + subfoldername.Replace(":", "")
            ' If the dated folder already exists, it is reused and not recreated.
            If Not My.Computer.FileSystem.DirectoryExists(selectedfolder) Then
                My.Computer.FileSystem.CreateDirectory(selectedfolder)
            End If
            Dim splitit As String()
            Dim downloadloc As String
            For Each file As String In files

                ' Only the last path segment names the local file. "/a/b/c.txt" becomes "c.txt",
                ' so remote subfolders are flattened into one local folder.
                splitit = file.Split("/"c)

                ' Raise an event to update the status bar
                RaiseEvent Status("Downloading " & splitit(splitit.Length - 1) & " to " & selectedfolder)
                downloadloc = LocalTarget(selectedfolder, splitit(splitit.Length - 1))
                ' A name that would resolve outside the dated folder is skipped.
                If downloadloc Is Nothing Then Continue For
                file = file.Replace("//", "/")
                ftp.Download(file, downloadloc, True)

                RaiseEvent Status("Download of file " & splitit(splitit.Length - 1) & " complete")
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region

#Region "Directory Delete and Download"
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click

        ' Only a selected node gives a remote path to delete. Its Tag holds the full path built in
        ' GetList.
        If RemoteDirectories.Nodes.Count > 0 AndAlso RemoteDirectories.SelectedNode IsNot Nothing Then
            ' Collect the paths to delete
            Dirdelete = CStr(RemoteDirectories.SelectedNode.Tag)

            ' Create a thread and delete the directory
            Dim tmp As New Threading.Thread(AddressOf DeleteDirectory)
            tmp.Start()
        Else
            MessageBox.Show("No remote folder is selected for deletion", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub
    Private Dirdelete As String
    Private Sub DeleteDirectory()
        ' disable controls on the window
        RaiseEvent DeActivateControlE()
        RaiseEvent Status("Deleting selected directory")
        ' The first failed call stops the rest of the deletion. The refresh below still runs in
        ' both cases.
        Try
            ' Delete the contents of the folder using the recursive function
            DeleteContent(Dirdelete, Nothing)


            RaiseEvent Status("Directory Deleted")
        Catch ex As Exception
            RaiseEvent Status("Error deleting folder from server")
        End Try

        ' Refresh the directory map to show updates to the directory
        GetList()
    End Sub

    ''' <summary>
    ''' Depth-first. Each subfolder is emptied and removed before FtpDeleteDirectory is called on
    ''' path, so path is empty when it is removed.
    ''' </summary>
    Private Sub DeleteContent(ByVal path As String, ByVal fdir As FTPfileInfo)
        Dim relpath As String

        For Each item As FTPfileInfo In ftp.ListDirectoryDetail(path)

            If item.FileType = FTPfileInfo.DirectoryEntryTypes.Directory Then
                ' The child path is built from the path passed in, not from the entry's own Path
                ' field.
                DeleteContent(path & "/" & item.NameOnly, item)
            Else
                relpath = item.FullName.Remove(0, item.Path.Length)
                ftp.FtpDelete(item.Path + "/" + relpath)
            End If

        Next

        ftp.FtpDeleteDirectory(path)
    End Sub

    Private Sub FTPDConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FTPDConnect.Click
        Me.Close()
    End Sub

#End Region


    Private directory_download As String
    Private destination_path As String

    Private Sub DownloadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadToolStripMenuItem.Click, btnDownloadDir.Click
        If Not RemoteDirectories.SelectedNode Is Nothing Then
            ' The remote path and the local folder are read here on the UI thread. The worker gets
            ' them only through directory_download and destination_path.
            directory_download = CStr(RemoteDirectories.SelectedNode.Tag)
            Try
                ' Initialize a shell folder object to the current selected folder in the file system
                Dim selectedfolder As String = ExpTree1.SelectedItem.Path
                Dim subfoldername As String = "Restore" & DateTime.Now.ToString("MMddyyyy")
                If String.Equals("::{00021400-0000-0000-c000-000000000046}", selectedfolder) = True Then
                    'Desktop
                    selectedfolder = My.Computer.FileSystem.SpecialDirectories.Desktop
                ElseIf String.Equals("::{21EC2020-3AEA-1069-A2DD-08002B30309D}", selectedfolder) = True Then
                    'System Path
                    MessageBox.Show("Invalid Path, System Folder", "File Download Error")
                    Exit Sub
                ElseIf String.Equals("::{F02C1A0D-BE21-4350-88B0-7367FC96EF3C}", selectedfolder) = True Then
                    'Network Path
                    MessageBox.Show("Invalid Path, Network Folder", "File Download Error")
                    Exit Sub
                ElseIf String.Equals("::{20D04FE0-3AEA-1069-A2D8-08002B30309D}", selectedfolder) = True Then
                    'My Computer
                    MessageBox.Show("Invalid Path, Select a drive", "File Download Error")
                    Exit Sub
                End If
                'Concatenating folder name
                If Not My.Computer.FileSystem.DirectoryExists(selectedfolder + "\" + subfoldername) Then
                    My.Computer.FileSystem.CreateDirectory(selectedfolder + "\" + subfoldername)
                End If
                destination_path = selectedfolder + "\" + subfoldername
                Dim tmp As New Threading.Thread(AddressOf DownloadRecursive)
                tmp.Start()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "File Download Error")
            End Try

        Else

            MessageBox.Show("No remote directory is selected for download", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub DownloadRecursive()
        ' A listing or transfer error ends the download with a status, as in DeleteDirectory.
        Try
            DownloadFolder(destination_path, directory_download)
        Catch ex As Exception
            RaiseEvent Status("Error downloading folder from server")
        End Try
    End Sub

    ''' <summary>
    ''' Resolves name under baseFolder. It returns Nothing when the result is not strictly inside
    ''' the folder. Example: with base "C:\Out", "a.txt" gives "C:\Out\a.txt", "..\x" gives "C:\x"
    ''' and is rejected, and "." gives "C:\Out\" itself and is rejected by the length check.
    ''' </summary>
    Private Function LocalTarget(ByVal baseFolder As String, ByVal name As String) As String
        ' A trailing separator is forced on the root, so that "C:\OutX\f" does not count as
        ' starting with "C:\Out".
        Dim root As String = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim target As String = Path.GetFullPath(Path.Combine(root, name))
        If target.Length <= root.Length OrElse Not target.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then
            Return Nothing
        End If
        Return target
    End Function
  
    Private Sub DownloadFolder(ByVal TargetPath As String, ByVal Folderpath As String)
        RaiseEvent [Status]("Starting Download")
        ' The one-second pause repeats at every folder level, because this method calls itself for
        ' each subfolder.
        Threading.Thread.Sleep(1000)

        'Get the directory and file list in the current path
        RaiseEvent [Status]("Building Folder/File List")


        For Each item As FTPfileInfo In ftp.ListDirectoryDetail(Folderpath)


            If item.FileType = FTPfileInfo.DirectoryEntryTypes.Directory Then
                ' Raise an event to update the status bar.
                RaiseEvent [Status]("Synchronizing Local Directory Structure")
                Dim localdir As String = LocalTarget(TargetPath, item.NameOnly)
                If localdir Is Nothing Then Continue For
                ' The local folder is made when it does not exist yet. An existing one, from an
                ' earlier download on the same day, is filled again.
                If Not My.Computer.FileSystem.DirectoryExists(TargetPath & "\" & item.Filename) Then
                    My.Computer.FileSystem.CreateDirectory(localdir)
                End If
                ' The remote path for recursion comes from the entry's own Path, while the
                ' file branch below uses Folderpath.
                DownloadFolder(localdir, item.Path & "/" & item.NameOnly)

            Else
                ' Raise an event to update the status bar
                RaiseEvent [Status]("Downloading File")


                'Download Files on Current Directory
                Dim localfile As String = LocalTarget(TargetPath, item.Filename)
                If localfile Is Nothing Then Continue For
                ftp.Download(Folderpath & "/" & item.Filename, localfile, True)
                RaiseEvent [Status]("File Download Successfully")
            End If

        Next
        ' Raise an event to update the status bar.
        RaiseEvent [Status]("Directory Downloaded Successfully")
    End Sub
End Class
