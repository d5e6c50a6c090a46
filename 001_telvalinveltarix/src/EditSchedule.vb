' Lets the user reopen a saved backup job, change its folder list and schedule, and register it
' again with the Windows Task Scheduler. Jobs are found as XML index files ending in ".required"
' in the Backups folder under the application's startup path. Choosing a job loads its Schedule
' and Folder elements into JDetail and the shared folder list, and the form's controls are filled
' from them. Saving runs SetSchedule, JobExists2, CreateIndex and ScheduleJob2 in that order: the
' schedule is read from the controls, the old task and index are removed, the index is rewritten
' from the list view, and a task is created that starts the launcher with the current user and job
' name. Removal deletes the task and, if the user asks, the index, then relists the jobs.
Imports System.Security.Permissions
Imports TaskScheduler
Imports System.IO
Imports System.Xml
Imports System.Text

Public Class EditSchedule
    ''' <summary>
    ''' Job names without the ".required" extension. SeekPreviousJobs collects and sorts them before
    ''' they fill cbPreviousJobs.
    ''' </summary>
    Dim PreviousJobs As New ArrayList
    Private Structure Schedule
        Dim frequency As String
        Dim day As String
        Dim time As String


    End Structure
    Dim sch As New Schedule
    ''' <summary>
    ''' Account name and password handed to SetAccountInformation in ScheduleJob2. They are set
    ''' through SetUSerName and SetPassword, or by Button2_Click just before scheduling.
    ''' </summary>
    Dim wUserName As String
    Dim wPassword As String
    ''' <summary>
    ''' Schedule and folders of the job being edited, as read by LoadDetails and written by
    ''' CreateIndex. folders is Shared, so one list serves every JobDetail value and every open
    ''' instance of this form.
    ''' </summary>
    Structure JobDetail
        Dim jobname As String
        Dim frequency As String
        Dim day As String
        Dim time As String
        Dim firstrun As Boolean
        Dim lastruntime As String
        Shared folders As New ArrayList
    End Structure
    ''' <summary>
    ''' The JobDetail this form reads and fills. Its frequency, day and time feed CreateIndex, and
    ''' its frequency picks the branch in ScheduleJob2.
    ''' </summary>
    Dim JDetail As New JobDetail
    Public Sub SetUSerName(ByVal value As String)
        wUserName = value
    End Sub
    Public Sub SetPassword(ByVal value As String)
        wPassword = value
    End Sub
    ''' <summary>
    ''' Adds the tree's selected item as a list entry whose Text is its display string and whose Tag
    ''' holds the full path. Nothing checks for duplicates, so adding one folder twice gives two
    ''' entries, and CreateIndex writes both.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
		Dim temp As New ListViewItem

		temp.Text = ExpTree1.SelectedItem.ToString
		temp.Tag = ExpTree1.SelectedItem.Path
		SelectedFolders.Items.Add(temp)
	End Sub
	Sub ResetFiles()
		SelectedFolders.Items.Clear()
	End Sub
	''' <summary>
	''' Same as Button3_Click, reached from the context menu.
	''' </summary>
	Private Sub AddToBackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToBackupToolStripMenuItem.Click
		Dim temp As New ListViewItem
		temp.Text = ExpTree1.SelectedItem.ToString
		temp.Tag = ExpTree1.SelectedItem.Path
		SelectedFolders.Items.Add(temp)
	End Sub
    ''' <summary>
    ''' Removes every checked entry from the list and its path from the shared folders list. The
    ''' index is written from the list view, so removing the entry is what drops the folder from the
    ''' saved job.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        If SelectedFolders.CheckedItems.Count > 0 Then
            For Each item As ListViewItem In SelectedFolders.CheckedItems
                SelectedFolders.Items.Remove(item)
                JobDetail.folders.Remove(item.Tag)
            Next
        End If
    End Sub
	''' <summary>
	''' Removes checked entries from the list view only and leaves the shared folders list as it
	''' was. With none checked, it tells the user instead.
	''' </summary>
	Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
		If SelectedFolders.CheckedItems.Count > 0 Then
			For Each item As ListViewItem In SelectedFolders.CheckedItems
				SelectedFolders.Items.Remove(item)

			Next
		Else
			MessageBox.Show("No Files Selected")
		End If

	End Sub
    ''' <summary>
    ''' The form opens at the screen's top-left corner. Jobs are listed only when Main reports that
    ''' SSH keys exist; otherwise cbPreviousJobs stays empty and Button2_Click refuses to save.
    ''' </summary>
    Private Sub EditSchedule_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = New Point(0, 0)
        ' A weekday is preselected, so a job switched to weekly has one; a weekly job's own day replaces it.
        cbWeekDays.SelectedIndex = 0
        If Main.SshGenerated Then
            SeekPreviousJobs()
        Else
            MessageBox.Show("Please Generate SSH Keys First", "RPD Backup, Error Scheduling Job", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    ''' <summary>
    ''' Clears the job list, the folder list and the combo, then rebuilds the job names from the
    ''' index files. It runs on load and after a removal, so the combo matches the files on disk at
    ''' that moment.
    ''' </summary>
    Private Sub SeekPreviousJobs()
        PreviousJobs.Clear()
        SelectedFolders.Items.Clear()
        cbPreviousJobs.Items.Clear()
		Dim tInfo As IO.FileInfo

		' No Backups folder yet means no jobs; CreateIndex is what creates that folder.
		If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Backups") Then Exit Sub
		For Each foundfile As String In My.Computer.FileSystem.GetFiles(Application.StartupPath & "\Backups")
			tInfo = My.Computer.FileSystem.GetFileInfo(foundfile)
			If tInfo.Extension = ".required" Then
				' Cuts the nine characters of ".required" starting at the last dot.
				' "Nightly.required" has its last dot at index 7, and Remove(7, 9) leaves
				' "Nightly". Earlier dots in a name stay, since only the last one is used.
				PreviousJobs.Add(tInfo.Name.Remove(tInfo.Name.LastIndexOf("."), 9))
			End If
		Next
		PreviousJobs.Sort()
		For Each job As String In PreviousJobs
			cbPreviousJobs.Items.Add(job)
		Next

	End Sub

    ''' <summary>
    ''' Closes without saving; nothing on disk or in Task Scheduler changes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

	''' <summary>
	''' Reloads the chosen job and fills the form from it. Frequency is compared in lower case, and
	''' "everyday" is accepted as daily. Each branch swallows parse errors, so an unreadable time
	''' leaves the picker at its previous value while the check box is still set.
	''' </summary>
	Private Sub cbPreviousJobs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPreviousJobs.SelectedIndexChanged

        SelectedFolders.Items.Clear()
        If LoadDetails(cbPreviousJobs.SelectedItem) Then
            ' Builds one list entry per saved path, with the short name as Text and the full path
            ' as Tag, the same shape that Button3_Click adds.
            For Each folder As String In JobDetail.folders
                Dim temp As New ListViewItem
                temp.Tag = folder
                temp.Text = GetName(folder)
                SelectedFolders.Items.Add(temp)
            Next
            If JDetail.frequency.ToLower = "everyday" Or JDetail.frequency.ToLower = "daily" Then
                Try
                    chkDaily.Checked = True
                    dtpDaily.Value = DateTime.Parse(JDetail.time)
                Catch ex As Exception
                End Try
            ElseIf JDetail.frequency.ToLower = "weekly" Then
                Try
                    chkWeekly.Checked = True
                    cbWeekDays.SelectedItem = JDetail.day
                    dtpWeekly.Value = DateTime.Parse(JDetail.time)
                Catch ex As Exception
                End Try
            ElseIf JDetail.frequency.ToLower = "monthly" Then
                Try
                    chkMonthly.Checked = True
                    ' The saved day is set in the current month and year. A day the current month
                    ' lacks makes this throw, and the empty Catch leaves the earlier picker values
                    ' in place.
                    MonthCalendar1.TodayDate = New DateTime(DateTime.Today.Year, DateTime.Today.Month, Integer.Parse(JDetail.day))
                    ' The monthly picker gets the chosen day plus the saved time of day. Day 15
                    ' and a time of 18:30 give the 15th of the current month at 18:30.
                    dtpMonthly.Value = MonthCalendar1.TodayDate.Add(DateTime.Parse(JDetail.time).TimeOfDay)
                Catch ex As Exception
                End Try
            ElseIf JDetail.frequency.ToLower = "manual" Then
                ' Manual jobs store no day or time, so no picker is touched.
                chkManual.Checked = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns the text after the last backslash, so "C:\Data\Photos" gives "Photos". With no
    ''' backslash, LastIndexOf is -1, nothing is removed and the whole string comes back. A path
    ''' ending in a backslash, such as a drive root, gives an empty name.
    ''' </summary>
    Private Function GetName(ByVal item As String) As String
        Return item.Remove(0, item.LastIndexOf("\") + 1)
    End Function
    ''' <summary>
    ''' Reads the selected job's index file into JDetail and the shared folders list, and returns
    ''' False with a message when the file is missing. The shared list is cleared first even then,
    ''' so a failed load leaves no folders behind.
    ''' </summary>
    Private Function LoadDetails(ByVal backupname As String) As Boolean

        JobDetail.folders.Clear()

        Dim Index As New XmlDocument
        Dim lists As XmlNodeList
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\Backups\" & cbPreviousJobs.SelectedItem & ".required") Then
            Index.Load(Application.StartupPath & "\Backups\" & cbPreviousJobs.SelectedItem & ".required")

            JDetail.jobname = cbPreviousJobs.SelectedValue
            ' GetElementsByTagName searches the whole document, so every Folder element adds its
            ' path in document order, the order in which CreateIndex wrote them.
            lists = Index.GetElementsByTagName("Folder")
            For Each node As XmlNode In lists
                JobDetail.folders.Add(node.Attributes("path").Value)
            Next
            lists = Index.GetElementsByTagName("Schedule")
            ' Only the first Schedule element is read, and all five attributes must exist; a
            ' missing one makes .Value throw out of the selection handler.
            JDetail.frequency = lists.Item(0).Attributes("frequency").Value
            JDetail.day = lists.Item(0).Attributes("day").Value
            JDetail.time = lists.Item(0).Attributes("time").Value
            ' The attribute text, "True" or "False" as CreateIndex writes it, is converted
            ' implicitly to Boolean.
            JDetail.firstrun = lists.Item(0).Attributes("firstrun").Value
            JDetail.lastruntime = lists.Item(0).Attributes("lastruntime").Value
            Return True
        Else
            MessageBox.Show("Backup Job Details Not Found")
            Return False
        End If

    End Function

    Private Sub SelectedFolders_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles SelectedFolders.ItemMouseHover
        ' Shows the full path held in the Tag, since the entry's Text is only the last folder
        ' name.
        ToolTip1.Show(e.Item.Tag, SelectedFolders)
    End Sub

    ''' <summary>
    ''' Saves the edited job. Scheduled frequencies ask for Windows credentials, trimmed of spaces,
    ''' and cancelling the dialog stops before anything is deleted. Manual jobs skip the dialog and
    ''' get fixed credentials.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If cbPreviousJobs.SelectedItem Is Nothing Then
            MessageBox.Show("Please select a backup job", "VeltaRix", MessageBoxButtons.OK)
            Exit Sub
        End If
        If chkManual.Checked = False Then
            If LoginInfo.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                MessageBox.Show("Windows Credentials required to schedule a new job", "Scheduling was cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                wUserName = LoginInfo.txtUserName.Text.Trim
                wPassword = LoginInfo.txtPassword.Text.Trim
            End If
        Else
            wUserName = "guest"
            wPassword = "guest"
        End If

        ' Order matters. SetSchedule fills JDetail, which CreateIndex writes and ScheduleJob2
        ' reads. JobExists2 removes the old task and index file before they are rewritten. An
        ' index that could not be written is shown, and then no task is scheduled.
        SetSchedule()
        JobExists2(cbPreviousJobs.SelectedItem)
        If Not CreateIndex(cbPreviousJobs.SelectedItem) Then Exit Sub
        ScheduleJob2()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Builds a task definition for JDetail.frequency and registers it in the root folder under the
    ''' prefixed job name, creating or replacing it. Each branch starts the launcher from the
    ''' startup folder and sets the task hidden, able to wake the machine and able to start late
    ''' when a run is missed.
    ''' </summary>
    Private Sub ScheduleJob()
        Select Case JDetail.frequency.ToLower
            Case "manual"
                Dim ts As New TaskScheduler.TaskScheduler
                ts.Connect()
                Dim td As ITaskDefinition = ts.NewTask(0)
                td.RegistrationInfo.Author = "VeltaRix"
                td.RegistrationInfo.Description = "Automated Backup"
                td.Settings.DisallowStartIfOnBatteries = False
                td.Settings.Hidden = True
                td.Settings.StartWhenAvailable = True
                td.Settings.WakeToRun = True

                ' The manual job gets a one-time trigger from GetTimeString, about a minute from
                ' now, and the task is then run at once through regTask.Run.
                Dim timedTrigger As ITimeTrigger = td.Triggers.Create(_TASK_TRIGGER_TYPE2.TASK_TRIGGER_TIME)
                timedTrigger.Id = "Timed"
                timedTrigger.StartBoundary = GetTimeString()
                timedTrigger.EndBoundary = GetTimeStringEnd()

                Dim timedAction As IExecAction = td.Actions.Create(_TASK_ACTION_TYPE.TASK_ACTION_EXEC)
                timedAction.Id = "EvdeLio"
                timedAction.Arguments = JDetail.jobname & Space(1) & Main.UserName
                timedAction.WorkingDirectory = Application.StartupPath
                timedAction.Path = Application.StartupPath & "\VeltaRixLauncher.exe"

                Dim fld As ITaskFolder = ts.GetFolder("\")
                Dim regTask As IRegisteredTask = _
                    fld.RegisterTaskDefinition("VeltaRix" & JDetail.jobname, td, _
                    _TASK_CREATION.TASK_CREATE_OR_UPDATE, "", "", _
                    _TASK_LOGON_TYPE.TASK_LOGON_INTERACTIVE_TOKEN, "")

                regTask.Run(Nothing)

            Case "daily"
                Dim ts As New TaskScheduler.TaskScheduler
                ts.Connect()
                Dim task As ITaskDefinition = ts.NewTask(0)
                task.RegistrationInfo.Author = "VeltaRix"
                task.RegistrationInfo.Description = "Automated Backup"
                task.Settings.DisallowStartIfOnBatteries = False
                task.Settings.Hidden = True
                task.Settings.StartWhenAvailable = True
                task.Settings.WakeToRun = True

                Dim action As IExecAction = task.Actions.Create(_TASK_ACTION_TYPE.TASK_ACTION_EXEC)
                action.Id = "EvdeLio"
                ' The argument line is the job name, a space and Main.UserName.
                action.Arguments = JDetail.jobname & Space(1) & Main.UserName
                action.WorkingDirectory = Application.StartupPath
                action.Path = Application.StartupPath & "\VeltaRixLauncher.exe"

                Dim trigger As IDailyTrigger
                trigger = task.Triggers.Create(_TASK_TRIGGER_TYPE2.TASK_TRIGGER_DAILY)
                trigger.DaysInterval = 1 ' Every one day.
                ' Starts today at the picker's time. GetTimeStringShort supplies the date and "T",
                ' and a picker time of 21:30 appends "21:30:00". The invariant culture keeps the
                ' separators as colons.
                trigger.StartBoundary = GetTimeStringShort() & dtpDaily.Value.ToString("HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                trigger.EndBoundary = GetTimeStringEnd()
                ' These settings come after the ones made when the task was created, so the later
                ' True replaces the earlier False.
                task.Settings.DisallowStartIfOnBatteries = True
                task.Settings.StopIfGoingOnBatteries = True
                task.Settings.RunOnlyIfIdle = False
                task.Principal.LogonType = _TASK_LOGON_TYPE.TASK_LOGON_SERVICE_ACCOUNT

                Dim folder As ITaskFolder = ts.GetFolder("\")
                folder.RegisterTaskDefinition( _
                    "VeltaRix" & JDetail.jobname, task, _TASK_CREATION.TASK_CREATE_OR_UPDATE, "", "", _
                    _TASK_LOGON_TYPE.TASK_LOGON_INTERACTIVE_TOKEN, "")

            Case "weekly"
                Dim ts As New TaskScheduler.TaskScheduler
                ts.Connect()
                Dim task As ITaskDefinition = ts.NewTask(0)


                task.RegistrationInfo.Author = "VeltaRix"
                task.RegistrationInfo.Description = "Automated Backup"
                task.Settings.DisallowStartIfOnBatteries = False
                task.Settings.Hidden = True
                task.Settings.StartWhenAvailable = True
                task.Settings.WakeToRun = True

                Dim action As IExecAction = task.Actions.Create(_TASK_ACTION_TYPE.TASK_ACTION_EXEC)
                action.Id = "EvdeLio"
                action.Arguments = JDetail.jobname & Main.UserName
                action.WorkingDirectory = Application.StartupPath
                action.Path = Application.StartupPath & "\VeltaRixLauncher.exe"


                Dim trigger As IWeeklyTrigger
                trigger = task.Triggers.Create(_TASK_TRIGGER_TYPE2.TASK_TRIGGER_WEEKLY)
                ' The weekday comes from GetDayInt, which maps Sunday to 1 through Saturday to 7
                ' and anything else to 0.
                trigger.DaysOfWeek = GetDayInt(JDetail.day)
                trigger.WeeksInterval = 1 ' Every one week.
                trigger.StartBoundary = GetTimeString()
                trigger.EndBoundary = GetTimeStringEnd()

                task.Settings.DisallowStartIfOnBatteries = True
                task.Settings.StopIfGoingOnBatteries = True
                task.Settings.RunOnlyIfIdle = False
                task.Principal.LogonType = _TASK_LOGON_TYPE.TASK_LOGON_SERVICE_ACCOUNT

                Dim folder As ITaskFolder = ts.GetFolder("\")

                folder.RegisterTaskDefinition( _
                    "VeltaRix" & JDetail.jobname, task, _TASK_CREATION.TASK_CREATE_OR_UPDATE, "", "", _
                    _TASK_LOGON_TYPE.TASK_LOGON_INTERACTIVE_TOKEN, "")

            Case "monthly"
                Dim ts As New TaskScheduler.TaskScheduler
                ts.Connect()
                Dim task As ITaskDefinition = ts.NewTask(0)

                    task.RegistrationInfo.Author = "VeltaRix"
                    task.RegistrationInfo.Description = "Automated Backup"


                    task.Settings.DisallowStartIfOnBatteries = False
                    task.Settings.Hidden = True
                    task.Settings.StartWhenAvailable = True
                    task.Settings.WakeToRun = True


                    Dim action As IExecAction = task.Actions.Create(_TASK_ACTION_TYPE.TASK_ACTION_EXEC)
                    action.Id = "Testing Scheduling"
                action.Arguments = JDetail.jobname & Main.UserName
                    action.WorkingDirectory = Application.StartupPath
                    action.Path = Application.StartupPath & "\VeltaRixLauncher.exe"


                    Dim trigger As IMonthlyTrigger
                    trigger = task.Triggers.Create(_TASK_TRIGGER_TYPE2.TASK_TRIGGER_MONTHLY)
                ' The saved day must be numeric; Integer.Parse throws otherwise.
                trigger.DaysOfMonth = Integer.Parse(JDetail.day)
                trigger.StartBoundary = GetTimeString()
                trigger.EndBoundary = GetTimeStringEnd()
                task.Settings.DisallowStartIfOnBatteries = True
                    task.Settings.StopIfGoingOnBatteries = True
                    task.Settings.RunOnlyIfIdle = False
                    task.Principal.LogonType = _TASK_LOGON_TYPE.TASK_LOGON_SERVICE_ACCOUNT


                    Dim folder As ITaskFolder = ts.GetFolder("\")

                    folder.RegisterTaskDefinition( _
                        "VeltaRix" & JDetail.jobname, task, _TASK_CREATION.TASK_CREATE_OR_UPDATE, "", "", _
                        _TASK_LOGON_TYPE.TASK_LOGON_INTERACTIVE_TOKEN, "")
        End Select
    End Sub
    ''' <summary>
    ''' Removes the job's scheduled task and its index file before they are rewritten. Creating a
    ''' task with the prefixed name serves as a probe: when it throws, the task is taken to exist
    ''' and is deleted. When it succeeds, the returned task is not kept.
    ''' </summary>
    Private Sub JobExists2(ByVal name As String)
        name = "VeltaRix" & name
        Dim TaskSchedulerInstance As New Scheduler
        Try
            TaskSchedulerInstance.Tasks.NewTask(name)
        Catch ex As Exception
            TaskSchedulerInstance.Tasks.Delete(name)
        End Try
        ' The file path comes from the combo's selection, not from name, which by now carries the
        ' prefix.
        If My.Computer.FileSystem.FileExists(Application.StartupPath & "\Backups\" & cbPreviousJobs.SelectedItem & ".required") Then
            My.Computer.FileSystem.DeleteFile(Application.StartupPath & "\Backups\" & cbPreviousJobs.SelectedItem & ".required")
        End If
    End Sub
    ''' <summary>
    ''' Creates the job's task with the Scheduler library, named with the prefix and the trimmed
    ''' selected job name. The launcher gets the current user and the job name, separated by a
    ''' space, and the task runs under the credentials gathered in Button2_Click. The trigger's
    ''' hour, minute and day come from the controls, not from JDetail; JDetail.frequency only
    ''' chooses the branch.
    ''' </summary>
    Private Sub ScheduleJob2()

        ' Instanciate the scheduler to use through out this method.
        Dim TaskSchedulerInstance As New Scheduler

        ' Create a new task in Task Scheduler with a name
        Dim task = TaskSchedulerInstance.Tasks.NewTask("VeltaRix" & cbPreviousJobs.SelectedItem.Trim)
        task.ApplicationName = Application.StartupPath & "\VeltaRixLauncher.exe"
        task.Comment = "VeltaRix Scheduled Backup"
        task.WorkingDirectory = Application.StartupPath
        task.Parameters = Main.CurrentUser & Space(1) & cbPreviousJobs.SelectedItem.Trim
        task.SetAccountInformation(wUserName, wPassword)

        Select Case JDetail.frequency.ToLower
            ' A manual job gets no trigger, and the task is not saved. The launcher starts now,
            ' with the same arguments the task would pass.
            Case "manual"
                Dim ProcInfo As New ProcessStartInfo
                ProcInfo.FileName = IO.Path.Combine(Application.StartupPath, "VeltaRixLauncher.exe")
                ProcInfo.Arguments = Main.CurrentUser & Space(1) & cbPreviousJobs.SelectedItem.Trim
                Dim proc As New Process
                proc.StartInfo = ProcInfo
                proc.Start()

            Case "daily"
                ' Fires at the picker's hour and minute. The last argument, 1, is the number of
                ' days between runs.
                Dim TaskTrigger = New DailyTrigger(dtpDaily.Value.Hour, dtpDaily.Value.Minute, 1)
                task.Triggers.Add(TaskTrigger)
                task.Save()


            Case "weekly"
                ' getDay turns the combo's weekday name into the library's day value, and the
                ' final 1 asks for every week.
                Dim TaskTrigger = New WeeklyTrigger(dtpWeekly.Value.Hour, dtpWeekly.Value.Minute, _
                    getDay(cbWeekDays.SelectedItem), 1)
                task.Triggers.Add(TaskTrigger)
                task.Save()
            Case "monthly"

                ' Runs once a month on the day held in MonthCalendar1.TodayDate, which the
                ' DateChanged handler keeps equal to the user's pick.
                Dim TaskTrigger = New MonthlyTrigger(dtpMonthly.Value.Hour, dtpMonthly.Value.Minute, New Integer() {MonthCalendar1.TodayDate.Day})
                task.Triggers.Add(TaskTrigger)
                task.Save()
        End Select
    End Sub
    ''' <summary>
    ''' Returns today's date as the year, a zero-padded month and day, and a closing "T". Month 3
    ''' and day 7 give "-03-07T" after the year; the caller appends the time of day.
    ''' </summary>
    Private Function GetTimeStringShort() As String
        Dim ts As String = ""

        ts = ts & Date.Today.Year.ToString
        If Date.Today.Month < 10 Then
            ts = ts & "-0" & Date.Today.Month.ToString
        Else
            ts = ts & "-" & Date.Today.Month.ToString
        End If

        If Date.Today.Day < 10 Then
            ts = ts & "-0" & Date.Today.Day.ToString
        Else
            ts = ts & "-" & Date.Today.Day.ToString
        End If

        ts = ts & "T"

        Return ts
    End Function
    ''' <summary>
    ''' Same layout as GetTimeString but one year ahead. ScheduleJob uses it as every trigger's
    ''' EndBoundary, so those tasks stop about a year after they are registered.
    ''' </summary>
    Private Function GetTimeStringEnd() As String
        Dim ts As String = ""

        ts = ts & (Date.Today.Year + 1).ToString

        If Date.Today.Month < 10 Then
            ts = ts & "-0" & Date.Today.Month.ToString
        Else
            ts = ts & "-" & Date.Today.Month.ToString
        End If

        If Date.Today.Day < 10 Then
            ts = ts & "-0" & Date.Today.Day.ToString
        Else
            ts = ts & "-" & Date.Today.Day.ToString
        End If

        ts = ts & "T"

        Dim hour As Integer = DateTime.Now.Hour
        If hour < 10 Then
            ts = ts & "0" & hour.ToString
        Else
            ts = ts & hour.ToString
        End If

        Dim minute As Integer = DateTime.Now.Minute
        If minute < 10 Then
            ts = ts & ":0" & (minute + 1).ToString
        Else
            ts = ts & ":" & (minute + 1).ToString
        End If

        Dim sec As Integer = DateTime.Now.Second
        If sec < 10 Then
            ts = ts & ":0" & sec.ToString
        Else
            ts = ts & ":" & sec.ToString
        End If

        Return ts
    End Function
    ''' <summary>
    ''' Builds a local start time for a trigger: today's date, "T", then the current hour, the
    ''' minute plus one, and the second. At 14:25:07 it gives the date followed by "T14:26:07", so a
    ''' one-time trigger falls about a minute ahead.
    ''' </summary>
    Private Function GetTimeString() As String
        Dim ts As String = ""
        ts = ts & Date.Today.Year.ToString
        If Date.Today.Month < 10 Then
            ts = ts & "-0" & Date.Today.Month.ToString
        Else
            ts = ts & "-" & Date.Today.Month.ToString
        End If

        If Date.Today.Day < 10 Then
            ts = ts & "-0" & Date.Today.Day.ToString
        Else
            ts = ts & "-" & Date.Today.Day.ToString
        End If

        ts = ts & "T"

        Dim hour As Integer = DateTime.Now.Hour
        If hour < 10 Then
            ts = ts & "0" & hour.ToString
        Else
            ts = ts & hour.ToString
        End If

        Dim minute As Integer = DateTime.Now.Minute
        If minute < 10 Then
            ts = ts & ":0" & (minute + 1).ToString
        Else
            ts = ts & ":" & (minute + 1).ToString
        End If

        Dim sec As Integer = DateTime.Now.Second
        If sec < 10 Then
            ts = ts & ":0" & sec.ToString
        Else
            ts = ts & ":" & sec.ToString
        End If

        Return ts

    End Function
    ''' <summary>
    ''' Copies the chosen schedule from the controls into JDetail. The first checked box wins, in
    ''' the order daily, weekly, monthly, manual; with none checked, JDetail keeps what LoadDetails
    ''' read.
    ''' </summary>
    Private Sub SetSchedule()
        If chkDaily.Checked = True Then
            JDetail.frequency = "daily"
            JDetail.day = "everyday"
            ' ToShortTimeString follows the current culture. The same text is parsed back into
            ' the picker when the job is reloaded.
            JDetail.time = dtpDaily.Value.ToShortTimeString
        ElseIf chkWeekly.Checked = True Then
            JDetail.frequency = "weekly"
            ' The weekday name is stored as the combo shows it. The reload handler selects it by
            ' the same text, and getDay and GetDayInt match it in lower case.
            JDetail.day = cbWeekDays.SelectedItem
            JDetail.time = dtpWeekly.Value.ToShortTimeString
        ElseIf chkMonthly.Checked Then
            JDetail.frequency = "monthly"
            ' Only the day number is kept, so a monthly job is stored as a day such as "15" plus a
            ' short time.
            JDetail.day = MonthCalendar1.TodayDate.Day.ToString
            JDetail.time = dtpMonthly.Value.ToShortTimeString
        ElseIf chkManual.Checked = True Then
            ' All three fields hold "manual", which is how the reload handler and ScheduleJob2
            ' recognise the job.
            JDetail.frequency = "manual"
            JDetail.day = "manual"
            JDetail.time = "manual"
        End If

    End Sub
    ''' <summary>
    ''' Maps an English day name, in any case, to Sunday 1 through Saturday 7 for ScheduleJob's
    ''' weekly trigger. Any other name falls through and returns 0, the default Short.
    ''' </summary>
    Private Function GetDayInt(ByVal day As String) As Short
        Select Case day.ToLower
            Case "monday"
                Return 2
            Case "tuesday"
                Return 3
            Case "wednesday"
                Return 4
            Case "thursday"
                Return 5
            Case "friday"
                Return 6
            Case "saturday"
                Return 7
            Case "sunday"
                Return 1
            Case Else
        End Select

    End Function
    ''' <summary>
    ''' A name not listed returns the enum's default value. Load preselects a weekday, so day is
    ''' never Nothing here.
    ''' </summary>
    Private Function getDay(ByVal day As String) As DaysOfTheWeek
        Select Case day.ToLower
            Case "monday"
                Return DaysOfTheWeek.Monday
            Case "tuesday"
                Return DaysOfTheWeek.Tuesday
            Case "wednesday"
                Return DaysOfTheWeek.Wednesday
            Case "thursday"
                Return DaysOfTheWeek.Thursday
            Case "friday"
                Return DaysOfTheWeek.Friday
            Case "saturday"
                Return DaysOfTheWeek.Saturday
            Case "sunday"
                Return DaysOfTheWeek.Sunday
            Case Else
        End Select

    End Function

    ''' <summary>
    ''' Writes the job's index as indented UTF-8 XML: an Index root holding one Schedule element,
    ''' with the five JDetail values as attributes, and a Folders element with one Folder per list
    ''' entry. The folders come from the list view's Tags, not from the shared folders list. When
    ''' writing fails, it shows the error and returns False.
    ''' </summary>
    Private Function CreateIndex(ByVal backupjob As String) As Boolean
        If My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Backups") = False Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Backups")
        ElseIf My.Computer.FileSystem.FileExists(backupjob & ".required") Then
            My.Computer.FileSystem.DeleteFile(backupjob & ".required")
        End If

        Dim Writer As XmlTextWriter = Nothing
        Try
            ' Opening the writer on the full Backups path creates the file, or overwrites one
            ' already there.
            Writer = New XmlTextWriter(Application.StartupPath & "\Backups\" & backupjob & ".required", System.Text.Encoding.UTF8)
            Writer.Formatting = System.Xml.Formatting.Indented
            Writer.WriteStartDocument()
            Writer.WriteStartElement("Index")

            'Add Schedule info
            Writer.WriteStartElement("Schedule")
            Writer.WriteStartAttribute("frequency")
            Writer.WriteString(JDetail.frequency)
            Writer.WriteEndAttribute()
            Writer.WriteStartAttribute("day")
            Writer.WriteString(JDetail.day)
            Writer.WriteEndAttribute()
            Writer.WriteStartAttribute("time")
            Writer.WriteString(JDetail.time)
            Writer.WriteEndAttribute()
            Writer.WriteStartAttribute("firstrun")
            Writer.WriteString(JDetail.firstrun)
            Writer.WriteEndAttribute()
            Writer.WriteStartAttribute("lastruntime")
            Writer.WriteString(JDetail.lastruntime)
            Writer.WriteEndAttribute()
            Writer.WriteEndElement()

            'Selected Folders Collection
            Writer.WriteStartElement("Folders")
            For Each folder As ListViewItem In SelectedFolders.Items
                Writer.WriteStartElement("Folder")
                Writer.WriteStartAttribute("path")
                Writer.WriteString(folder.Tag)
                Writer.WriteEndAttribute()
                Writer.WriteEndElement()

            Next
            Writer.WriteEndElement()


            Writer.WriteEndElement()
            Writer.WriteEndDocument()
            Writer.Flush()
        Catch ex As Exception
            MessageBox.Show("Error, Backup Job Not Saved" & Chr(13) & ex.Message, "Backup Scheduling Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' The Finally block closes the file on both paths, so a failed write still releases
            ' it.
            If Writer IsNot Nothing Then
                Writer.Close()
            End If
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Keeps TodayDate in step with the selection, because SetSchedule and ScheduleJob2 read the
    ''' monthly day from TodayDate.
    ''' </summary>
    Private Sub MonthCalendar1_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        MonthCalendar1.TodayDate = MonthCalendar1.SelectionStart
    End Sub

    ''' <summary>
    ''' Removes the selected job after asking. Yes deletes the task and then the index file, No
    ''' deletes the task only, and Cancel changes nothing. The job list is rebuilt afterwards in
    ''' each case.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim mbox As DialogResult
        mbox = MessageBox.Show("Removing Currently Scheduled Job" & Chr(13) & "Remove Backup File Too ?", "Confirm Job Removal", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
        Select Case mbox
            Case Windows.Forms.DialogResult.Yes
                If RemoveBackupJob(cbPreviousJobs.SelectedItem) = True Then
                    RemoveBackupFile(Application.StartupPath & "\Backups\" & cbPreviousJobs.SelectedItem & ".required")
                End If
            Case Windows.Forms.DialogResult.No
                RemoveBackupJob(cbPreviousJobs.SelectedItem)
            Case Windows.Forms.DialogResult.Cancel
                MessageBox.Show("Job Deletion Cancelled")
            Case Else
        End Select
        SeekPreviousJobs()
    End Sub
    ''' <summary>
    ''' Deletes the file and returns True, or returns False when deletion throws. A missing file
    ''' leaves by Exit Function, which returns the default False.
    ''' </summary>
    Private Function RemoveBackupFile(ByVal path As String) As Boolean

        If My.Computer.FileSystem.FileExists(path) Then
            Try
                My.Computer.FileSystem.DeleteFile(path)
                Return True
            Catch ex As Exception
                Return False
            End Try
        Else
            Exit Function
        End If


    End Function
    ''' <summary>
    ''' Uses the same probe as JobExists2. A NewTask that succeeds means no such task, and the job
    ''' is reported missing; a failure means the task exists, and it is deleted. Both paths return
    ''' True, so Button5_Click goes on to delete the index file either way.
    ''' </summary>
    Private Function RemoveBackupJob(ByVal Name As String) As Boolean
        Name = "VeltaRix" & Name

        ' Instanciate the scheduler
        Dim TaskSchedulerInstance As New Scheduler

        Try
            TaskSchedulerInstance.Tasks.NewTask(Name)
            MsgBox("Backup Job Not Found")
        Catch ex As Exception
            TaskSchedulerInstance.Tasks.Delete(Name)
            MessageBox.Show("Backup Job Deleted")
        End Try

        Return True
    End Function

End Class
