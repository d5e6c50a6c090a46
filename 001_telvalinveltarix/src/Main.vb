' The main window of a backup utility. On load it reads its settings from a registry key under
' LocalMachine, and it opens each tool window as an MDI child of itself. Handlers raise the form's
' own Status event, and Main_Status passes each message to SetMessage, which writes it to the
' status label on the UI thread. When no SSH keys have been recorded, LoadSettings enables the ssh
' timer, and its first tick opens the key generator. Minimising hides the form behind the
' notification icon, and it comes back through the icon's double-click or the Show menu item.
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Threading
Imports TaskScheduler
Public Class Main
    ''' <summary>
    ''' Cached copy of the registry settings. The properties return only these fields, and the
    ''' setters update the cache before they write to the registry.
    ''' </summary>
    Dim RegSetting As RegSettings
    Public Structure RegSettings
        Dim UName As String
        Dim SSHGenerated As Boolean
        Dim StartupPath As String
    End Structure
#Region "Initialise components from registry"
    ''' <summary>
    ''' Runs from Main_Load. A missing key and any exception both lead to the same invalid-install
    ''' message, after which the form is closed.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            Dim key As RegistryKey
            ' Opened read-only, so a user without write rights to this key under LocalMachine
            ' can start the program.
            key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Veltarix")
            If Not key Is Nothing Then
                ' GetValue returns Nothing when the username value is absent, so UName is then
                ' Nothing and loading does not fail.
                RegSetting.UName = key.GetValue("username")
                'load sshgenerated from registry; a missing value means no keys yet
                RegSetting.SSHGenerated = Boolean.Parse(key.GetValue("sshgenerated", "False"))
                key.Close()
                ' For example, a stored value of False, or no value at all, enables the timer
                ' here, and its Tick opens the key generator once the form is running.
                If Not RegSetting.SSHGenerated Then
                    ssh.Enabled = True
                End If
            Else
                MessageBox.Show("Invalid Install" & vbCr & "Exiting Application", _
                                "Application Initialization Failed", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("Invalid Install" & vbCr & "Exiting Application", _
                            "Application Initialization Failed", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Me.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Updates the cache first, then reopens the key with write access to store the flag, so the
    ''' caller needs write rights to the LocalMachine key.
    ''' </summary>
    Private Sub SetSSHTrue()
        RegSetting.SSHGenerated = True
        Dim key As RegistryKey
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Veltarix", True)
        If Not key Is Nothing Then
            key.SetValue("sshgenerated", "True")
        End If
        key.Close()
    End Sub
    ''' <summary>
    ''' Follows the same pattern as SetSSHTrue: the cache is updated first, and the name is written
    ''' only if the writable key opens.
    ''' </summary>
    Private Sub SetUserName(ByVal name As String)
        RegSetting.UName = name
        Dim key As RegistryKey
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Veltarix", True)
        If Not key Is Nothing Then
            key.SetValue("username", name)
        End If
        key.Close()
    End Sub
    Public ReadOnly Property StartupPath()
        Get
            Return RegSetting.StartupPath
        End Get
    End Property
    ''' <summary> Current User ReadOnly </summary>
    Public ReadOnly Property CurrentUser() As String
        Get
            Return RegSetting.UName
        End Get
    End Property
    ''' <summary> Initialise this instance of Veltarix and save settings to registry </summary>
    Public Property UserName() As String
        Get
            Return RegSetting.UName
        End Get
        Set(ByVal value As String)
            SetUserName(value)
        End Set
    End Property
    ''' <summary> Initialise SSHKeysAreGenerated ReadOnly and save settings to registry </summary>
    Public Property SshGenerated() As Boolean
        Get
            Return RegSetting.SSHGenerated
        End Get
        Set(ByVal value As Boolean)
            SetSSHTrue()
        End Set
    End Property
#End Region
#Region "Status Code"
    ''' <summary>
    ''' Raised by most handlers in this class. Main_Status subscribes to it so that the messages
    ''' reach the status label.
    ''' </summary>
    Public Event Status(ByVal msg As String)
    ''' <summary>
    ''' Lets SetMessage pass itself to Invoke when it is called from a thread other than the UI
    ''' thread.
    ''' </summary>
    Private Delegate Sub StatusDelegate(ByVal msg As String)
    ''' <summary>
    ''' Displays application status to user
    ''' </summary>
    ''' <param name="msg">String representing application status</param>
    ''' <remarks></remarks>
    Private Sub SetMessage(ByVal msg As String)
        'Marshal to main thread
        If Me.InvokeRequired Then
            ' Invoke runs SetMessage again on the UI thread and blocks the caller until it
            ' finishes. In that second call InvokeRequired is False, so it sets the label.
            Dim d As StatusDelegate = New StatusDelegate(AddressOf SetMessage)
            Me.Invoke(d, New Object() {msg})
        Else
            'set label text
            lblStatus.Text = msg
        End If
    End Sub
#End Region

#Region "Handlers"
#Region "Panel Handlers"
    Private Sub Panel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' PointToScreen turns the cursor point, given relative to Panel1, into screen
            ' coordinates, and the window's top-left corner moves to that point on each move while
            ' the left button is held.
            Me.Location = Me.PointToScreen(e.Location)
        End If
    End Sub
#End Region
#Region "Close Button Handlers"
    ''' <summary>
    ''' Minimises to the notification area. It closes every open child window, hides the form and
    ''' its taskbar button, and shows a balloon tip that explains how to restore the window.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ChildForm As Form
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
        RaiseEvent Status("Application State: Ready")
        Me.WindowState = FormWindowState.Minimized
        Me.ShowInTaskbar = False
        Me.Visible = False
        VeltaRixDataSolutions.ShowBalloonTip(5, "Veltarix Backup", "Double Click To Restore Veltarix Backup Utility", ToolTipIcon.Info)

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ProcessClose()
    End Sub
    ''' <summary>
    ''' Shared by Button2 and the Exit menu item. Only a Yes answer closes the form.
    ''' </summary>
    Protected Sub ProcessClose()
        If MessageBox.Show("Are you sure you want to exit ?", "Confirm Exit", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            Me.Close()
        End If
    End Sub
#End Region
#Region "MainMenu and HelpStrip Handlers"
    Private Sub GenerateSSHKeyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateSSHKeyToolStripMenuItem.Click
        ' Each click creates a new instance, so repeated clicks open more than one key generator
        ' window.
        Dim frm As New sshkeygen()
        frm.MdiParent = Me
        frm.Show()
        RaiseEvent Status("Generate SSH Keys")
    End Sub
    Private Sub EditBackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditBackupToolStripMenuItem.Click
        Dim frm As New EditSchedule()
        frm.MdiParent = Me
        frm.Show()
        RaiseEvent Status("Edit a previously created backup job")
    End Sub
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim frm As New Options()
        frm.MdiParent = Me
        frm.Show()
        RaiseEvent Status("Select program options")
    End Sub
    Private Sub ContentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentToolStripMenuItem.Click
        Dim frm As New Help()
        frm.MdiParent = Me
        frm.Show()
        RaiseEvent Status("Program Help")
    End Sub
    Private Sub NewBackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBackupToolStripMenuItem.Click
        Dim frm As New NewSchedule()
        frm.MdiParent = Me
        frm.Show()
        RaiseEvent Status("Create a new backup job")
    End Sub
    Private Sub RestoreToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreToolStripMenuItem.Click
        Dim frm As New Restore()
        frm.MdiParent = Me
        frm.Show()
        RaiseEvent Status("Download Files")
    End Sub
#End Region
#End Region
#Region "Mouse_Enter Handlers"
    ''' <summary>
    ''' Hover hints: each MouseEnter handler below raises Status with a short description, which
    ''' ends up in the status label.
    ''' </summary>
    Private Sub NewBackupToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewBackupToolStripMenuItem.MouseEnter
        RaiseEvent Status("Select to create new backup job")
    End Sub
    Private Sub EditBackupToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditBackupToolStripMenuItem.MouseEnter
        RaiseEvent Status("Select to edit a previously created backup job")
    End Sub
    Private Sub OptionsToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.MouseEnter
        RaiseEvent Status("Select to change program options")
    End Sub
    Private Sub ContentToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContentToolStripMenuItem.MouseEnter
        RaiseEvent Status("Select to read program help")
    End Sub
    Private Sub GenerateSSHKeyToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GenerateSSHKeyToolStripMenuItem.MouseEnter
        RaiseEvent Status("Select to generate new ssh key pair")
    End Sub
    Private Sub HelpToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.MouseEnter
        RaiseEvent Status("Select to read application help")
    End Sub
    Private Sub Panel1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.MouseEnter
        RaiseEvent Status("Application State: Ready")
    End Sub
    Private Sub Button1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseEnter
        RaiseEvent Status("Click to minimize application to notification area." & vbCr & "You can double click the notification icon to restore application")
    End Sub
    Private Sub Button2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.MouseEnter
        RaiseEvent Status("Select to exit application" & vbCr & "This will not affect any scheduled backups")
    End Sub
    Private Sub RestoreToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreToolStripMenuItem.MouseEnter
        RaiseEvent Status("Select to download files from Server")
    End Sub
#End Region
#Region "Notification Icon Handlers"
    ''' <summary>
    ''' Reverses what Button1_Click does: it shows the form, puts it back on the taskbar and sets
    ''' its normal size.
    ''' </summary>
    Private Sub NotificationIcon_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VeltaRixDataSolutions.MouseDoubleClick
        Me.Visible = True
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
    End Sub

#End Region

    '-----------Below is for Testing Purpose Only-----------'
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Settings load first, so that the ssh timer is already enabled when the form appears.
        LoadSettings()
        VeltaRixDataSolutions.ShowBalloonTip(5, "VeltaRix", "Application Running", ToolTipIcon.Info)
    End Sub

    ''' <summary>
    ''' Handles the form's own event, so every RaiseEvent Status in this class ends in SetMessage.
    ''' </summary>
    Private Sub Main_Status(ByVal msg As String) Handles Me.Status
        SetMessage(msg)
    End Sub

    ''' <summary>
    ''' Builds a task definition with a daily trigger and a message action, registers it in the root
    ''' folder under the name Demo, and then starts it.
    ''' </summary>
    Private Function SetSchedule() As Boolean

        Dim scheduler As TaskScheduler.TaskScheduler 'Just the Com SetUp Disregard This
        scheduler = New TaskScheduler.TaskScheduler
        ' Connect with no arguments attaches to the Task Scheduler service on the local machine as
        ' the current user. It has to come before NewTask and GetFolder.
        scheduler.Connect()

        'This is setup for each new task
        Dim newTask As ITaskDefinition 'Need to setup each new task
        newTask = scheduler.NewTask(0) 'Need to call each time as this unflags the buisness object
        newTask.RegistrationInfo.Author = "VeltaRix"
        newTask.RegistrationInfo.Description = "Automated Backup"

        'This is for the date attributes
        Dim timeTrigger As IDailyTrigger
        ' Create returns the general trigger interface, and the assignment to IDailyTrigger relies
        ' on the daily trigger type requested here.
        timeTrigger = newTask.Triggers.Create(_TASK_TRIGGER_TYPE2.TASK_TRIGGER_DAILY)
        timeTrigger.Id = "Timed"
        timeTrigger.StartBoundary = "2008-09-08T18:00:00"
        timeTrigger.EndBoundary = "2009-01-01T12:00:00"

        'Setup Action as in what to do
        Dim actionObject As IAction 'This allows you to use different actions to do
        ' The show-message action is created through the general IAction interface and is then
        ' cast to IShowMessageAction to set its text.
        actionObject = newTask.Actions.Create(_TASK_ACTION_TYPE.TASK_ACTION_SHOW_MESSAGE)

        'This is a message we can use for debuging purposes
        Dim showMessage As IShowMessageAction = CType(actionObject, IShowMessageAction) 'This creates the message to show you
        showMessage.Title = "Testing Scheduling"
        showMessage.MessageBody = "Hi Testing scheduling in vb.net"
        showMessage.Id = "msg"

        Dim rootFolder As ITaskFolder = scheduler.GetFolder("\")
        ' TASK_CREATE_OR_UPDATE replaces any existing task named Demo, so repeated calls do not
        ' fail on the name. The empty user and password, together with the interactive token logon
        ' type, run the task in the session of the logged-on user.
        Dim registeredTask As IRegisteredTask = rootFolder.RegisterTaskDefinition("Demo", newTask, _TASK_CREATION.TASK_CREATE_OR_UPDATE, "", "", _TASK_LOGON_TYPE.TASK_LOGON_INTERACTIVE_TOKEN)
        ' Starts the task straight away without waiting for the trigger. Nothing means no
        ' parameters are passed.
        registeredTask.Run(Nothing)

    End Function

    ''' <summary>
    ''' The timer is turned off before the window opens, so each time LoadSettings enables it, it
    ''' launches the key generator only once.
    ''' </summary>
    Private Sub ssh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ssh.Tick

        'Turn off timer
        ssh.Enabled = False

        'Launch SSH
        Dim frm As New sshkeygen()
        frm.MdiParent = Me
        frm.Show()
        RaiseEvent Status("Generate SSH Keys")

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim frm As New About()
        frm.MdiParent = Me
        frm.Show()
    End Sub

    ''' <summary>
    ''' Opens the address through the shell. Any failure, such as having no handler for the address,
    ''' is caught and ignored.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Try
            System.Diagnostics.Process.Start("www.vendor.example")
        Catch ex As Exception
            'Bury exception We are sorry they do not want to be here.
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the notification icon's double-click handler.
    ''' </summary>
    Private Sub ShowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click
        Me.Visible = True
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Asks for confirmation through ProcessClose, just as the exit button does.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ProcessClose()
    End Sub
End Class
