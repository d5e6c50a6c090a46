' Collects backup folders from a tree view into a list, checks the job name against index files
' already on disk, writes an XML index for the job and then schedules it or, for manual jobs,
' starts the launcher at once. Button2_Click drives the save in a fixed order: DoErrorCheck,
' credentials, SetSchedule, CreateIndex, then ScheduleJob2. The shared state is PreviousJobs,
' which the load handler fills and DoErrorCheck reads; sch, which SetSchedule fills for the
' writers; and the stored credentials. ScheduleJob builds its trigger start and end boundaries
' from the three date-time string helpers at the end.
Imports TaskScheduler
Imports System.Io
Imports System.Xml
Imports System.Text
Imports System.Runtime.InteropServices

Public Class NewSchedule
    ''' <summary>
    ''' Holds lower-case index file names such as "nightly.required". SeekPreviousJobs fills it and
    ''' DoErrorCheck looks names up in it.
    ''' </summary>
    Dim PreviousJobs As New ArrayList
    ''' <summary>
    ''' Each field stays Nothing until SetSchedule first assigns it. After that the values remain
    ''' until the next SetSchedule call.
    ''' </summary>
    Dim sch As New Schedule

    ''' <summary>
    ''' ScheduleJob2 passes these to SetAccountInformation. Button2_Click always assigns both before
    ''' that call, so values stored through the setters do not reach it.
    ''' </summary>
    Dim wUserName As String
    Dim wPassword As String


    ''' <summary>
    ''' frequency is "daily", "weekly", "monthly" or "manual". day holds "everyday", a weekday name,
    ''' day-of-month digits or "manual", and time holds a short time string or "manual".
    ''' </summary>
    Private Structure Schedule
        Dim frequency As String
        Dim day As String
        Dim time As String
    End Structure

    Sub SetUSerName(ByVal value As String)
        wUserName = value
    End Sub

    Sub SetPassword(ByVal value As String)
        wPassword = value
    End Sub

    Private Sub AddToBackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToBackupToolStripMenuItem.Click
        ' The item shows the tree node's text and keeps its path in Tag. CreateIndex, the
        ' properties box and the tooltip all read that Tag. No duplicate check is made, so the
        ' same folder can be listed and indexed twice.
        Dim lvi As New ListViewItem
        lvi.Text = ExpTree1.SelectedItem.ToString()
        lvi.Tag = ExpTree1.SelectedItem.path
        SelectedFolders.Items.Add(lvi)

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' Only checked items are removed; merely selected items stay. Button4 repeats this
        ' handler's logic.
        If SelectedFolders.CheckedItems.Count > 0 Then
            For Each elm As ListViewItem In SelectedFolders.CheckedItems
                SelectedFolders.Items.Remove(elm)
            Next
        Else
            MessageBox.Show("No Files Selected")
        End If
    End Sub

    Private Sub ShowPropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowPropertiesToolStripMenuItem.Click
        If SelectedFolders.SelectedItems.Count > 0 Then
            ' Reads the first selected item, not the checked ones, and builds FileInfo from its
            ' Tag path. Chr(13) separates the lines of the message.
            Dim n As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(SelectedFolders.SelectedItems(0).Tag)
            MessageBox.Show("FIle Name: " & n.Name & Chr(13) & "Path: " & n.FullName & Chr(13) & "Last Access Time: " & n.LastAccessTime)
        Else
            MessageBox.Show("No Files Selected")
        End If

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Does the same as the context-menu add item handler.
        Dim lvi As New ListViewItem
        lvi.Text = ExpTree1.SelectedItem.ToString()
        lvi.Tag = ExpTree1.SelectedItem.path
        SelectedFolders.Items.Add(lvi)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Does the same as ToolStripMenuItem2_Click.
        If SelectedFolders.CheckedItems.Count > 0 Then
            For Each elm As ListViewItem In SelectedFolders.CheckedItems
                SelectedFolders.Items.Remove(elm)
            Next
        Else
            MessageBox.Show("No Files Selected")
        End If
    End Sub

    ''' <summary>
    ''' Writes Backups\&lt;job&gt;.required under the program folder. SeekPreviousJobs looks for
    ''' this extension to spot jobs that already exist. Returns False when the file could not be written.
    ''' </summary>
    Private Function CreateIndex(ByVal backupjob As String) As Boolean
        ' Declared outside the Try so the Finally block can close it.
        Dim xmlWriter As XmlTextWriter = Nothing
        ' The folder must exist before the writer opens its file inside it, since opening a file
        ' in a missing directory fails.
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Backups") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Backups")
        End If

        Try

            ' Any failure while writing is shown here and returns False. The Finally block still
            ' closes the writer, so a half-written file can stay on disk.
            xmlWriter = New XmlTextWriter(Application.StartupPath & "\Backups\" & backupjob & ".required", System.Text.Encoding.UTF8)

            xmlWriter.Formatting = Formatting.Indented

            ' For a weekly job in an en-US culture the result is an Index root with Schedule
            ' frequency="weekly" day="Monday" time="9:30 AM" firstrun="True" lastruntime="Never",
            ' followed by a Folders element that holds one Folder path="..." per list item.
            xmlWriter.WriteStartDocument()
            xmlWriter.WriteStartElement("Index")
            xmlWriter.WriteStartElement("Schedule")
            xmlWriter.WriteStartAttribute("frequency")
            xmlWriter.WriteString(sch.frequency)
            xmlWriter.WriteEndAttribute()
            xmlWriter.WriteStartAttribute("day")
            xmlWriter.WriteString(sch.day)
            xmlWriter.WriteEndAttribute()
            xmlWriter.WriteStartAttribute("time")
            xmlWriter.WriteString(sch.time)
            xmlWriter.WriteEndAttribute()
            ' A new job always starts with firstrun "True" and lastruntime "Never".
            xmlWriter.WriteStartAttribute("firstrun")
            xmlWriter.WriteString("True")
            xmlWriter.WriteEndAttribute()
            xmlWriter.WriteStartAttribute("lastruntime")
            xmlWriter.WriteString("Never")
            xmlWriter.WriteEndAttribute()
            xmlWriter.WriteEndElement()
            xmlWriter.WriteStartElement("Folders")

            ' Folders are written in list order with their Tag paths. The check state of the items
            ' does not matter here.
            For Each item As ListViewItem In SelectedFolders.Items
                xmlWriter.WriteStartElement("Folder")
                xmlWriter.WriteStartAttribute("path")
                xmlWriter.WriteString(item.Tag)
                xmlWriter.WriteEndAttribute()
                xmlWriter.WriteEndElement()
            Next

            ' The first call closes Folders and the second closes Index, matching the two elements
            ' still open at this point.
            xmlWriter.WriteEndElement()
            xmlWriter.WriteEndElement()

            xmlWriter.WriteEndDocument()

            xmlWriter.Flush()

        Catch exc As Exception
            MessageBox.Show("Error, Backup Job Not Saved" & Chr(13) & exc.Message, "Backup Scheduling Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            If Not xmlWriter Is Nothing Then
                xmlWriter.Close()
            End If
        End Try
        ' Reached only when the Try block finished without an exception.
        Return True
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' A name that is empty or made only of spaces stops the save before any other check runs.
        If String.IsNullOrEmpty(txtJobName.Text.Trim()) Then

            MessageBox.Show("Please enter a job name", "VeltaRix", MessageBoxButtons.OK)
            txtJobName.Focus()
            Return
        End If

        ' DoErrorCheck shows its own messages, so a False result ends the handler here and leaves
        ' the form open.
        If DoErrorCheck(txtJobName.Text.Trim()) Then
            'Show LoginInfo Box 
            If Not ChkManual.Checked Then


                ' The credentials are read from the dialog's text boxes after it closes, and both
                ' are trimmed.
                If LoginInfo.ShowDialog(Me) = Windows.Forms.DialogResult.Cancel Then
                    MessageBox.Show("Windows Credentials required to schedule a new job", "Scheduling was cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                Else
                    wUserName = LoginInfo.txtUserName.Text.Trim()
                    wPassword = LoginInfo.txtPassword.Text.Trim()
                End If

            Else
                ' Manual jobs get fixed "guest" values. ScheduleJob2 hands them to the task
                ' object, but its manual branch never saves that task.
                wUserName = "guest"
                wPassword = "guest"

            End If

            ' The order matters. SetSchedule fills sch, CreateIndex writes sch to the index, and
            ' ScheduleJob2 branches on sch.frequency. A job whose index was not written is not
            ' scheduled, and the form stays open.
            SetSchedule()

            If Not String.IsNullOrEmpty(txtJobName.Text) Then
                ' Both CreateIndex and ScheduleJob2 use the trimmed name, so the index file and
                ' the task name agree. For example, " Nightly " gives Backups\Nightly.required and
                ' the prefix plus "Nightly".
                If Not CreateIndex(txtJobName.Text.Trim()) Then Return
                ScheduleJob2()
            End If

            ' Reached only after a successful save. The failed checks above return early or skip
            ' this block, so the form stays open.
            Me.Close()
        End If

    End Sub

    Private Sub SeekPreviousJobs()
        ' Cleared first so that loading the form again does not pile up entries.
        PreviousJobs.Clear()
        ' No Backups folder yet means no jobs; CreateIndex makes it with the first one.
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Backups") Then Return
        ' Only files directly inside Backups are scanned; subfolders are not.
        For Each fil As String In My.Computer.FileSystem.GetFiles(Application.StartupPath & "\Backups")
            Dim fi As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(fil)
            ' The comparison is case-sensitive and matches the lower-case extension that
            ' CreateIndex writes.
            If fi.Extension = ".required" Then
                ' Stored in lower case so that DoErrorCheck matches any case of the job name:
                ' "Nightly" is stored as "nightly.required".
                PreviousJobs.Add(fi.Name.ToLower())
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs both checks even when the first one fails, so the user sees every problem at once.
    ''' Returns True only when both pass. When SSH keys were missing at load, PreviousJobs is empty
    ''' and the duplicate check always passes.
    ''' </summary>
    Private Function DoErrorCheck(ByVal str As String) As Boolean
        Dim result As Boolean = True


        ' Names are compared in lower case, as the file system and the task names ignore case.
        If PreviousJobs.Contains((str & ".required").ToLower()) Then
            MessageBox.Show("Error, Backup Job Already Exist" & Chr(13) & "Unique Backup Name Required", "Backup Scheduling Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            result = False
        End If

        ' At least one list item is needed; whether it is checked does not matter.
        If SelectedFolders.Items.Count < 1 Then
            MessageBox.Show("Please select atleast one folder to backup", "Backup Scheduling Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            result = False
        End If


        If result Then
            Return True
        Else
            Return False

        End If
    End Function

    ''' <summary>
    ''' The first checked option wins, in the order daily, weekly, monthly, manual. If none is
    ''' checked, sch keeps whatever it held before.
    ''' </summary>
    Private Sub SetSchedule()
        If chkDaily.Checked Then
            sch.frequency = "daily"
            sch.day = "everyday"
            ' ToShortTimeString follows the current culture, so the index can hold "9:30 PM" or
            ' "21:30". The scheduling code reads the picker itself, not this string.
            sch.time = dtpDaily.Value.ToShortTimeString
        ElseIf chkWeekly.Checked Then
            sch.frequency = "weekly"
            ' SelectedItem is converted implicitly to the shown weekday text. GetDayInt and getDay
            ' match it, in lower case, against English day names.
            sch.day = cbWeekDays.SelectedItem
            sch.time = dtpWeekly.Value.ToShortTimeString
        ElseIf chkMonthly.Checked Then
            sch.frequency = "monthly"
            ' TodayDate follows the picked date through MonthCalendar1_DateChanged, so picking the
            ' 15th stores "15". If the user never picks a date, the current day is used.
            sch.day = MonthCalendar1.TodayDate.Day.ToString
            sch.time = dtpMonthly.Value.ToShortTimeString
        ElseIf ChkManual.Checked Then
            ' Every field gets "manual", which ScheduleJob2 checks through frequency.
            sch.frequency = "manual"
            sch.day = "manual"
            sch.time = "manual"
        End If
    End Sub

    ''' <summary>
    ''' Previous jobs are loaded only once SSH keys exist. Otherwise PreviousJobs stays empty. A
    ''' weekday is always preselected, so a weekly job has one.
    ''' </summary>
    Private Sub NewSchedule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Places the form at the top-left corner of the screen.
        Me.Location = New Point(0, 0)
        If (Main.SshGenerated = True) Then
            SeekPreviousJobs()
        Else
            MessageBox.Show("Please Generate SSH Keys First", "RPD Backup, Error Scheduling Job", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If
        cbWeekDays.SelectedIndex = 0
    End Sub

    Private Sub MonthCalendar1_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        ' Copies the picked date into TodayDate, because SetSchedule and ScheduleJob2 read
        ' TodayDate.Day and not the selection.
        MonthCalendar1.TodayDate = MonthCalendar1.SelectionStart
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub SelectedFolders_ItemMouseHover(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemMouseHoverEventArgs) Handles SelectedFolders.ItemMouseHover
        ' Shows the item's full path, kept in Tag, as a tooltip.
        ToolTip1.Show(e.Item.Tag, SelectedFolders)
    End Sub

    ''' <summary>
    ''' Builds a Task Scheduler 2.0 definition through the COM interfaces, in one branch per
    ''' frequency. Each branch connects, sets registration info and settings, adds an exec action
    ''' for the launcher, adds a trigger and registers the task in the root folder.
    ''' </summary>
    Private Sub ScheduleJob()

        ' The arguments are the job name and then Main.UserName, as in "Nightly user".
        ' ScheduleJob2 passes its two values the other way round.
        Dim UName As String = txtJobName.Text.Trim() & Space(1) & Main.UserName
        Select Case sch.frequency.ToLower
            Case "manual"
                ' The manual case uses a one-time trigger. It starts at the time from
                ' GetTimeString and ends at the same clock time one year later.
                Dim TaskSvc As New TaskScheduler.TaskSchedulerClass
                'Connect to the Task Service 
                TaskSvc.Connect()
                'Create the task builder object to create the task 
                Dim TaskDef1 As TaskScheduler.ITaskDefinition = TaskSvc.NewTask(0)

                'General 
                TaskDef1.RegistrationInfo.Author = "VeltaRix"
                TaskDef1.RegistrationInfo.Description = "Automated Backup"

                'Settings 

                TaskDef1.Settings.DisallowStartIfOnBatteries = False
                TaskDef1.Settings.Hidden = True
                TaskDef1.Settings.StartWhenAvailable = True
                TaskDef1.Settings.WakeToRun = True

                'Set the trigger 
                Dim TimeTrigger As ITimeTrigger = TaskDef1.Triggers.Create(_TASK_TRIGGER_TYPE2.TASK_TRIGGER_TIME)
                TimeTrigger.Id = "Timed"
                TimeTrigger.StartBoundary = GetTimeString()
                TimeTrigger.EndBoundary = GetTimeStringEnd()

                'Set the final action 
                Dim Action1 As IExecAction = CType(TaskDef1.Actions.Create(_TASK_ACTION_TYPE.TASK_ACTION_EXEC), IExecAction)
                Action1.Id = "EvdeLio"
                Action1.Arguments = UName
                Action1.WorkingDirectory = Application.StartupPath
                Action1.Path = Application.StartupPath & "\VeltaRixLauncher.exe"

                'Build the root folder.Node, overwriting anything already there 
                Dim folder As ITaskFolder = TaskSvc.GetFolder("\")
                ' TASK_CREATE_OR_UPDATE replaces any existing task with the same "VeltaRix"+name.
                ' The empty user and password go with the interactive-token logon.
                Dim RegTask As IRegisteredTask = folder.RegisterTaskDefinition("VeltaRix" & (txtJobName.Text.Trim), TaskDef1, _TASK_CREATION.TASK_CREATE_OR_UPDATE, "", "", _TASK_LOGON_TYPE.TASK_LOGON_INTERACTIVE_TOKEN, "")
                ' Starts the task at once, without waiting for its trigger.
                RegTask.Run(Nothing)

            Case "daily"
                Dim TaskSvc As New TaskScheduler.TaskSchedulerClass
                'Connect to the Task Service 
                TaskSvc.Connect()
                'Create the task builder object to create the task 
                Dim TaskDef1 As TaskScheduler.ITaskDefinition = TaskSvc.NewTask(0)

                'General 
                TaskDef1.RegistrationInfo.Author = "VeltaRix"
                TaskDef1.RegistrationInfo.Description = "Automated Backup"

                'Settings 

                TaskDef1.Settings.DisallowStartIfOnBatteries = False
                TaskDef1.Settings.Hidden = True
                TaskDef1.Settings.StartWhenAvailable = True
                TaskDef1.Settings.WakeToRun = True

                'Set the final action 
                Dim Action1 As IExecAction = CType(TaskDef1.Actions.Create(_TASK_ACTION_TYPE.TASK_ACTION_EXEC), IExecAction)
                Action1.Id = "EvdeLio"
                Action1.Arguments = UName
                Action1.WorkingDirectory = Application.StartupPath
                Action1.Path = Application.StartupPath & "\VeltaRixLauncher.exe"

                'Set the trigger 
                Dim DailyTrigger As IDailyTrigger = CType(TaskDef1.Triggers.Create(_TASK_TRIGGER_TYPE2.TASK_TRIGGER_DAILY), IDailyTrigger)
                ' An interval of 1 means the task runs every day.
                DailyTrigger.DaysInterval = 1
                ' The start boundary is today's date from GetTimeStringShort followed by the
                ' chosen time as HH:mm:ss.
                DailyTrigger.StartBoundary = GetTimeStringShort() & dtpDaily.Value.ToString("HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                DailyTrigger.EndBoundary = GetTimeStringEnd()

                'Optional Task Settings 
                TaskDef1.Settings.DisallowStartIfOnBatteries = True
                TaskDef1.Settings.StopIfGoingOnBatteries = True
                TaskDef1.Settings.RunOnlyIfIdle = False
                TaskDef1.Principal.LogonType = _TASK_LOGON_TYPE.TASK_LOGON_SERVICE_ACCOUNT


                'Build the root folder.Node, overwriting anything already there 
                Dim folder As ITaskFolder = TaskSvc.GetFolder("\")
                folder.RegisterTaskDefinition("VeltaRix" & txtJobName.Text.Trim, TaskDef1, _TASK_CREATION.TASK_CREATE_OR_UPDATE, "", "", _TASK_LOGON_TYPE.TASK_LOGON_INTERACTIVE_TOKEN, "")

            Case "weekly"
                Dim TaskSvc As New TaskScheduler.TaskSchedulerClass
                'Connect to the Task Service 
                TaskSvc.Connect()
                'Create the task builder object to create the task 
                Dim TaskDef1 As TaskScheduler.ITaskDefinition = TaskSvc.NewTask(0)

                'General 
                TaskDef1.RegistrationInfo.Author = "VeltaRix"
                TaskDef1.RegistrationInfo.Description = "Automated Backup"

                'Settings 

                TaskDef1.Settings.DisallowStartIfOnBatteries = False
                TaskDef1.Settings.Hidden = True
                TaskDef1.Settings.StartWhenAvailable = True
                TaskDef1.Settings.WakeToRun = True

                'Set the final action 
                Dim Action1 As IExecAction = CType(TaskDef1.Actions.Create(_TASK_ACTION_TYPE.TASK_ACTION_EXEC), IExecAction)
                Action1.Id = "Testing Scheduling"
                Action1.Arguments = UName
                Action1.WorkingDirectory = Application.StartupPath
                Action1.Path = Application.StartupPath & "\VeltaRixLauncher.exe"


                'Set the trigger
                Dim Trigger As IWeeklyTrigger = CType(TaskDef1.Triggers.Create(_TASK_TRIGGER_TYPE2.TASK_TRIGGER_WEEKLY), IWeeklyTrigger)
                ' GetDayInt turns the weekday name into a number from 1 for Sunday to 7 for
                ' Saturday, or 0 for any other text.
                Trigger.DaysOfWeek = GetDayInt(sch.day)
                Trigger.WeeksInterval = 1
                Trigger.StartBoundary = GetTimeString()
                Trigger.EndBoundary = GetTimeStringEnd()

                'Optional Task Settings 
                TaskDef1.Settings.DisallowStartIfOnBatteries = True
                TaskDef1.Settings.StopIfGoingOnBatteries = True
                TaskDef1.Settings.RunOnlyIfIdle = False
                TaskDef1.Principal.LogonType = _TASK_LOGON_TYPE.TASK_LOGON_SERVICE_ACCOUNT


                'Build the root folder.Node, overwriting anything already there 
                Dim folder As ITaskFolder = TaskSvc.GetFolder("\")
                folder.RegisterTaskDefinition("VeltaRix" & txtJobName.Text.Trim, TaskDef1, _TASK_CREATION.TASK_CREATE_OR_UPDATE, "", "", _TASK_LOGON_TYPE.TASK_LOGON_INTERACTIVE_TOKEN, "")


            Case "monthly"
                Dim TaskSvc As New TaskScheduler.TaskSchedulerClass
                'Connect to the Task Service 
                TaskSvc.Connect()
                'Create the task builder object to create the task 
                Dim TaskDef1 As TaskScheduler.ITaskDefinition = TaskSvc.NewTask(0)

                'General 
                TaskDef1.RegistrationInfo.Author = "VeltaRix"
                TaskDef1.RegistrationInfo.Description = "Automated Backup"

                'Settings 

                TaskDef1.Settings.DisallowStartIfOnBatteries = False
                TaskDef1.Settings.Hidden = True
                TaskDef1.Settings.StartWhenAvailable = True
                TaskDef1.Settings.WakeToRun = True

                'Set the final action 
                Dim Action1 As IExecAction = CType(TaskDef1.Actions.Create(_TASK_ACTION_TYPE.TASK_ACTION_EXEC), IExecAction)
                Action1.Id = "Testing Scheduling"
                Action1.Arguments = UName
                Action1.WorkingDirectory = Application.StartupPath
                Action1.Path = Application.StartupPath & "\VeltaRixLauncher.exe"


                'Set the trigger
                Dim Trigger As IMonthlyTrigger = CType(TaskDef1.Triggers.Create(_TASK_TRIGGER_TYPE2.TASK_TRIGGER_MONTHLY), IMonthlyTrigger)
                ' sch.day holds digits from SetSchedule, so "15" becomes 15. Integer.Parse throws
                ' on text that is not a number.
                Trigger.DaysOfMonth = Integer.Parse(sch.day)
                Trigger.StartBoundary = GetTimeString()
                Trigger.EndBoundary = GetTimeStringEnd()

                'Optional Task Settings 
                TaskDef1.Settings.DisallowStartIfOnBatteries = True
                TaskDef1.Settings.StopIfGoingOnBatteries = True
                TaskDef1.Settings.RunOnlyIfIdle = False
                TaskDef1.Principal.LogonType = _TASK_LOGON_TYPE.TASK_LOGON_SERVICE_ACCOUNT


                'Build the root folder.Node, overwriting anything already there 
                Dim folder As ITaskFolder = TaskSvc.GetFolder("\")
                folder.RegisterTaskDefinition("VeltaRix" & txtJobName.Text.Trim, TaskDef1, _TASK_CREATION.TASK_CREATE_OR_UPDATE, "", "", _TASK_LOGON_TYPE.TASK_LOGON_INTERACTIVE_TOKEN, "")

        End Select
    End Sub


    ''' <summary>
    ''' Registers the job through TaskScheduler.Scheduler under "VeltaRix" plus the trimmed job
    ''' name. Manual jobs just run the launcher.
    ''' </summary>
    Private Sub ScheduleJob2()
        ' Uses the TaskScheduler.Scheduler classes instead of the COM definition API used in
        ' ScheduleJob. The task object is created before the frequency is known.
        Dim sc As New TaskScheduler.Scheduler

        ' Create a new task
        Dim task As TaskScheduler.Task = sc.Tasks.NewTask("VeltaRix" & txtJobName.Text.Trim())
        task.ApplicationName = Application.StartupPath & "\VeltaRixLauncher.exe"
        task.Comment = "VeltaRix Scheduled Backup"
        task.WorkingDirectory = Application.StartupPath
        ' The launcher receives the current user first and then the job name, as in "user
        ' Nightly".
        task.Parameters = Main.CurrentUser & Space(1) & txtJobName.Text.Trim()
        task.SetAccountInformation(wUserName, wPassword)

        Select Case sch.frequency.ToLower
            ' Manual jobs add no trigger and never call Save. Instead the launcher starts right
            ' away as a process with the same arguments as the task.
            Case "manual"
                Dim st As New ProcessStartInfo
                st.FileName = IO.Path.Combine(Application.StartupPath, "VeltaRixLauncher.exe")
                st.Arguments = Main.CurrentUser & Space(1) & txtJobName.Text.Trim()
                Dim prc As New Process
                prc.StartInfo = st
                prc.Start()

            Case "daily"
                ' Only the hour and minute are taken from the picker, so seconds are dropped.
                Dim daily As New TaskScheduler.DailyTrigger(dtpDaily.Value.Hour, dtpDaily.Value.Minute, 1)
                task.Triggers.Add(daily)
                ' Save persists the task with the account set above. Until this call only the
                ' in-memory object exists.
                task.Save()
            Case "weekly"
                ' The weekday is read again from the combo box rather than from sch.day. Both come
                ' from the same selection.
                Dim weekly As New TaskScheduler.WeeklyTrigger(dtpWeekly.Value.Hour, dtpWeekly.Value.Minute, getDay(cbWeekDays.SelectedItem), 1)
                task.Triggers.Add(weekly)
                task.Save()
            Case "monthly"
                ' A one-element array with the chosen day, such as {15}.
                Dim mtime() As Integer = {MonthCalendar1.TodayDate.Day}
                Dim monthly As New TaskScheduler.MonthlyTrigger(dtpMonthly.Value.Hour, dtpMonthly.Value.Minute, mtime)
                task.Triggers.Add(monthly)
                task.Save()
        End Select

    End Sub



    ''' <summary>
    ''' Maps a weekday name, in any case, to a Short used as DaysOfWeek in ScheduleJob: Sunday 1,
    ''' Monday 2, up to Saturday 7. Any other text gives 0.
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
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Maps a weekday name, in any case, to the library's DaysOfTheWeek member used by the weekly
    ''' trigger in ScheduleJob2. Unknown text returns 0 converted to the enum.
    ''' </summary>
    Private Function getDay(ByVal day As String) As TaskScheduler.DaysOfTheWeek
        Select Case day.ToLower
            Case "monday"
                Return TaskScheduler.DaysOfTheWeek.Monday
            Case "tuesday"
                Return TaskScheduler.DaysOfTheWeek.Tuesday
            Case "wednesday"
                Return TaskScheduler.DaysOfTheWeek.Wednesday
            Case "thursday"
                Return TaskScheduler.DaysOfTheWeek.Thursday
            Case "friday"
                Return TaskScheduler.DaysOfTheWeek.Friday
            Case "saturday"
                Return TaskScheduler.DaysOfTheWeek.Saturday
            Case "sunday"
                Return TaskScheduler.DaysOfTheWeek.Sunday
            Case Else
                Return 0
        End Select
    End Function


    ''' <summary>
    ''' Builds "yyyy-MM-ddT" from today's date with zero-padded month and day. For example, month 3
    ''' and day 5 give "-03-05" after the four-digit year. ScheduleJob appends "HH:mm:ss" to
    ''' complete the daily start boundary.
    ''' </summary>
    Private Function GetTimeStringShort() As String
        Dim t As String = ""

        t &= DateTime.Today.Year.ToString
        If DateTime.Today.Month < 10 Then
            t &= "-0" & DateTime.Today.Month.ToString

        Else
            t &= "-" & DateTime.Today.Month.ToString
        End If
        If DateTime.Today.Day < 10 Then
            t &= "-0" & DateTime.Today.Day.ToString

        Else
            t &= "-" & DateTime.Today.Day.ToString
        End If

        t &= "T"
        Return t
    End Function

    ''' <summary>
    ''' Same layout as GetTimeString but with the year plus one, so ScheduleJob's end boundary lies
    ''' one year after its start.
    ''' </summary>
    Private Function GetTimeStringEnd() As String
        Dim t As String = ""
        Dim h, m, s As Integer

        t &= (DateTime.Today.Year + 1).ToString
        If DateTime.Today.Month < 10 Then
            t &= "-0" & DateTime.Today.Month.ToString

        Else
            t &= "-" & DateTime.Today.Month.ToString
        End If
        If DateTime.Today.Day < 10 Then
            t &= "-0" & DateTime.Today.Day.ToString

        Else
            t &= "-" & DateTime.Today.Day.ToString
        End If

        t &= "T"
        h = DateTime.Now.Hour
        If h < 10 Then
            t &= "0" & h.ToString

        Else
            t &= h.ToString
        End If
        m = DateTime.Now.Minute
        If m < 10 Then
            ' The minute is advanced by one so the boundary lies just after the current time. At
            ' 9:07:04 the time part becomes "T09:08:04".
            t &= ":0" & (m + 1).ToString

        Else
            t &= ":" & (m + 1).ToString
        End If
        s = DateTime.Now.Second
        If s < 10 Then
            t &= ":0" & s.ToString

        Else
            t &= ":" & s.ToString
        End If


        Return t
    End Function

    ''' <summary>
    ''' Builds a "yyyy-MM-ddTHH:mm:ss" string from the current date and time, with the hour
    ''' zero-padded and the minute advanced by one. ScheduleJob uses it as the start boundary of its
    ''' time, weekly and monthly triggers.
    ''' </summary>
    Private Function GetTimeString() As String
        Dim t As String = ""
        Dim h, m, s As Integer
        t &= DateTime.Today.Year.ToString
        If DateTime.Today.Month < 10 Then
            t &= "-0" & DateTime.Today.Month.ToString

        Else
            t &= "-" & DateTime.Today.Month.ToString
        End If
        If DateTime.Today.Day < 10 Then
            t &= "-0" & DateTime.Today.Day.ToString

        Else
            t &= "-" & DateTime.Today.Day.ToString
        End If

        t &= "T"
        h = DateTime.Now.Hour
        If h < 10 Then
            t &= "0" & h.ToString

        Else
            t &= h.ToString
        End If
        m = DateTime.Now.Minute
        If m < 10 Then
            t &= ":0" & (m + 1).ToString

        Else
            t &= ":" & (m + 1).ToString
        End If
        s = DateTime.Now.Second
        If s < 10 Then
            t &= ":0" & s.ToString

        Else
            t &= ":" & s.ToString
        End If

        Return t
    End Function

End Class
