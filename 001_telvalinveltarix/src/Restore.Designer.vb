<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Restore
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ftpstatus = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.FTPDConnect = New System.Windows.Forms.Button
        Me.txtpassword = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.FTPConnect = New System.Windows.Forms.Button
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.ExpTree1 = New ExpTreeLib.ExpTree
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnDownloadDir = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnDownload = New System.Windows.Forms.Button
        Me.RemoteDirectories = New System.Windows.Forms.TreeView
        Me.RemoteDirectoryMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoteFiles = New System.Windows.Forms.ListView
        Me.RemoteFileMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyToLocalFileSystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.RemotePath = New System.Windows.Forms.Label
        Me.btnUp = New System.Windows.Forms.Button
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.RemoteDirectoryMenu.SuspendLayout()
        Me.RemoteFileMenu.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.ftpstatus)
        Me.GroupBox1.Controls.Add(Me.lblStatus)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(863, 100)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "--------------------------------------------------------File Restoration"
        '
        'ftpstatus
        '
        Me.ftpstatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ftpstatus.Location = New System.Drawing.Point(365, 19)
        Me.ftpstatus.Name = "ftpstatus"
        Me.ftpstatus.Size = New System.Drawing.Size(495, 78)
        Me.ftpstatus.TabIndex = 2
        Me.ftpstatus.Text = "Login To Browse Remote File System"
        Me.ftpstatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus
        '
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Location = New System.Drawing.Point(365, 19)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(495, 78)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.FTPDConnect)
        Me.Panel1.Controls.Add(Me.txtpassword)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.FTPConnect)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(3, 19)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(362, 78)
        Me.Panel1.TabIndex = 0
        '
        'FTPDConnect
        '
        Me.FTPDConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FTPDConnect.ForeColor = System.Drawing.Color.Black
        Me.FTPDConnect.Location = New System.Drawing.Point(214, 47)
        Me.FTPDConnect.Name = "FTPDConnect"
        Me.FTPDConnect.Size = New System.Drawing.Size(92, 24)
        Me.FTPDConnect.TabIndex = 2
        Me.FTPDConnect.Text = "Close"
        Me.FTPDConnect.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.FTPDConnect.UseVisualStyleBackColor = True
        '
        'txtpassword
        '
        Me.txtpassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpassword.Location = New System.Drawing.Point(119, 8)
        Me.txtpassword.Name = "txtpassword"
        Me.txtpassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpassword.Size = New System.Drawing.Size(187, 23)
        Me.txtpassword.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Password"
        '
        'FTPConnect
        '
        Me.FTPConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FTPConnect.ForeColor = System.Drawing.Color.Black
        Me.FTPConnect.Location = New System.Drawing.Point(119, 47)
        Me.FTPConnect.Name = "FTPConnect"
        Me.FTPConnect.Size = New System.Drawing.Size(77, 24)
        Me.FTPConnect.TabIndex = 1
        Me.FTPConnect.Text = "Connect"
        Me.FTPConnect.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.FTPConnect.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 100)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ExpTree1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.RemoteDirectories)
        Me.SplitContainer1.Panel2.Controls.Add(Me.RemoteFiles)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(863, 532)
        Me.SplitContainer1.SplitterDistance = 266
        Me.SplitContainer1.TabIndex = 1
        '
        'ExpTree1
        '
        Me.ExpTree1.AllowDrop = True
        Me.ExpTree1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExpTree1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ExpTree1.Location = New System.Drawing.Point(0, 0)
        Me.ExpTree1.Name = "ExpTree1"
        Me.ExpTree1.ShowRootLines = False
        Me.ExpTree1.Size = New System.Drawing.Size(259, 532)
        Me.ExpTree1.StartUpDirectory = ExpTreeLib.ExpTree.StartDir.DeskTop
        Me.ExpTree1.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnDelete)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.White
        Me.GroupBox4.Location = New System.Drawing.Point(255, 328)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(91, 75)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Delete FIle"
        '
        'btnDelete
        '
        Me.btnDelete.BackgroundImage = My.Resources.Resources.Icon_Delete_1
        Me.btnDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelete.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnDelete.Location = New System.Drawing.Point(3, 33)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(85, 39)
        Me.btnDelete.TabIndex = 0
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnDownloadDir)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(255, 200)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(91, 75)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Download Directory"
        '
        'btnDownloadDir
        '
        Me.btnDownloadDir.BackgroundImage = My.Resources.Resources.download_1
        Me.btnDownloadDir.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnDownloadDir.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnDownloadDir.Location = New System.Drawing.Point(3, 33)
        Me.btnDownloadDir.Name = "btnDownloadDir"
        Me.btnDownloadDir.Size = New System.Drawing.Size(85, 39)
        Me.btnDownloadDir.TabIndex = 0
        Me.btnDownloadDir.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnDownload)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(255, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(91, 75)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Download File"
        '
        'btnDownload
        '
        Me.btnDownload.BackgroundImage = My.Resources.Resources.download_1
        Me.btnDownload.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnDownload.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnDownload.Location = New System.Drawing.Point(3, 33)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(85, 39)
        Me.btnDownload.TabIndex = 0
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'RemoteDirectories
        '
        Me.RemoteDirectories.ContextMenuStrip = Me.RemoteDirectoryMenu
        Me.RemoteDirectories.Dock = System.Windows.Forms.DockStyle.Left
        Me.RemoteDirectories.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemoteDirectories.Location = New System.Drawing.Point(0, 37)
        Me.RemoteDirectories.Name = "RemoteDirectories"
        Me.RemoteDirectories.ShowLines = False
        Me.RemoteDirectories.ShowPlusMinus = False
        Me.RemoteDirectories.ShowRootLines = False
        Me.RemoteDirectories.Size = New System.Drawing.Size(242, 495)
        Me.RemoteDirectories.TabIndex = 0
        '
        'RemoteDirectoryMenu
        '
        Me.RemoteDirectoryMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem, Me.DownloadToolStripMenuItem})
        Me.RemoteDirectoryMenu.Name = "RemoteDirectoryMenu"
        Me.RemoteDirectoryMenu.Size = New System.Drawing.Size(129, 48)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'DownloadToolStripMenuItem
        '
        Me.DownloadToolStripMenuItem.Name = "DownloadToolStripMenuItem"
        Me.DownloadToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.DownloadToolStripMenuItem.Text = "Download"
        '
        'RemoteFiles
        '
        Me.RemoteFiles.CheckBoxes = True
        Me.RemoteFiles.ContextMenuStrip = Me.RemoteFileMenu
        Me.RemoteFiles.Dock = System.Windows.Forms.DockStyle.Right
        Me.RemoteFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemoteFiles.Location = New System.Drawing.Point(359, 37)
        Me.RemoteFiles.Name = "RemoteFiles"
        Me.RemoteFiles.Size = New System.Drawing.Size(234, 495)
        Me.RemoteFiles.TabIndex = 1
        Me.RemoteFiles.UseCompatibleStateImageBehavior = False
        Me.RemoteFiles.View = System.Windows.Forms.View.List
        '
        'RemoteFileMenu
        '
        Me.RemoteFileMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyToLocalFileSystemToolStripMenuItem, Me.DeleteToolStripMenuItem2})
        Me.RemoteFileMenu.Name = "RemoteFileMenu"
        Me.RemoteFileMenu.Size = New System.Drawing.Size(129, 48)
        '
        'CopyToLocalFileSystemToolStripMenuItem
        '
        Me.CopyToLocalFileSystemToolStripMenuItem.Name = "CopyToLocalFileSystemToolStripMenuItem"
        Me.CopyToLocalFileSystemToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.CopyToLocalFileSystemToolStripMenuItem.Text = "Download"
        '
        'DeleteToolStripMenuItem2
        '
        Me.DeleteToolStripMenuItem2.Name = "DeleteToolStripMenuItem2"
        Me.DeleteToolStripMenuItem2.Size = New System.Drawing.Size(128, 22)
        Me.DeleteToolStripMenuItem2.Text = "Delete"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightGray
        Me.Panel2.Controls.Add(Me.RemotePath)
        Me.Panel2.Controls.Add(Me.btnUp)
        Me.Panel2.Controls.Add(Me.btnRefresh)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(593, 37)
        Me.Panel2.TabIndex = 0
        '
        'RemotePath
        '
        Me.RemotePath.Dock = System.Windows.Forms.DockStyle.Left
        Me.RemotePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemotePath.ForeColor = System.Drawing.Color.Red
        Me.RemotePath.Location = New System.Drawing.Point(0, 0)
        Me.RemotePath.Name = "RemotePath"
        Me.RemotePath.Size = New System.Drawing.Size(505, 37)
        Me.RemotePath.TabIndex = 5
        Me.RemotePath.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnUp
        '
        Me.btnUp.BackgroundImage = My.Resources.Resources.Icon_up_1
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnUp.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnUp.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Red
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUp.Location = New System.Drawing.Point(522, 5)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(30, 27)
        Me.btnUp.TabIndex = 4
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.BackgroundImage = My.Resources.Resources.Icon_Refresh_1
        Me.btnRefresh.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Red
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRefresh.Location = New System.Drawing.Point(552, 5)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(30, 27)
        Me.btnRefresh.TabIndex = 3
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'Restore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.backgroundveltarix
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(863, 632)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Restore"
        Me.Text = "Restore"
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.RemoteDirectoryMenu.ResumeLayout(False)
        Me.RemoteFileMenu.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FTPConnect As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents RemoteFiles As System.Windows.Forms.ListView
    Friend WithEvents RemotePath As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents FTPDConnect As System.Windows.Forms.Button
    Friend WithEvents txtpassword As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ftpstatus As System.Windows.Forms.Label
    Friend WithEvents RemoteDirectories As System.Windows.Forms.TreeView
    Friend WithEvents RemoteFileMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyToLocalFileSystemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpTree1 As ExpTreeLib.ExpTree
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents RemoteDirectoryMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDownloadDir As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

End Class
