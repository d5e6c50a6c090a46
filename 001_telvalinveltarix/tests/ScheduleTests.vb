Imports System.Threading
Imports System.Xml

''' <summary>New Backup and Edit Backup, through the forms as Main opens them.</summary>
Public Class ScheduleTests
    Implements IDisposable

    Private ReadOnly Desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
    Private ReadOnly Source As String
    ''' <summary>
    ''' A random six-character suffix keeps this test's index, task and server folder apart from
    ''' anything an earlier run left behind.
    ''' </summary>
    Private ReadOnly Job As String = "Job" & Guid.NewGuid().ToString("N").Substring(0, 6)

    Public Sub New()
        ' The source folder sits on the desktop because SelectFolder walks the folder tree down
        ' from its first node, the desktop.
        Source = Path.Combine(Desktop, "Veltarix" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Directory.CreateDirectory(Path.Combine(Source, "Documents"))
        Directory.CreateDirectory(Path.Combine(Source, "Photos"))
        File.WriteAllText(Path.Combine(Source, "Documents", "Letter.txt"), "dear")
        File.WriteAllText(Path.Combine(Source, "Photos", "Beach.jpg"), "sand")
        ' sshgenerated True lets New Backup open without the key warning. The user@host value is
        ' the one the task's Parameters line must start with.
        ProgramRunner.SetRegistry("veltarix@localhost", "True")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Source, True)
        ' File.Delete does nothing when the file is absent, so tests that never save a job still
        ' clean up without errors.
        File.Delete(IndexFile(Job))
        File.Delete(TaskFile(Job))
    End Sub

    Private Shared Function IndexFile(ByVal name As String) As String
        ' A job's index is an XML file named after the job with the .required extension, in the
        ' Backups folder beside the program.
        Return Path.Combine(ProgramRunner.ProgramFolder, "Backups", name & ".required")
    End Function

    Private Shared Function TaskFile(ByVal name As String) As String
        ' The task file the program writes for a job is named with the fixed prefix, the job name
        ' and .job, and sits in the Tasks folder under the program folder.
        Return Path.Combine(ProgramRunner.ProgramFolder, "Tasks", "VeltaRix" & name & ".job")
    End Function

    Private Shared Function IndexFolders(ByVal name As String) As String()
        Dim index As New XmlDocument()
        index.Load(IndexFile(name))
        ' Folder paths come back in document order, so the order in which folders were added
        ' decides the array.
        Return index.GetElementsByTagName("Folder").Cast(Of XmlNode)().Select(Function(n) n.Attributes("path").Value).ToArray()
    End Function

    Private Shared Function IndexSchedule(ByVal name As String) As String
        Dim index As New XmlDocument()
        index.Load(IndexFile(name))
        Dim schedule As XmlNode = index.GetElementsByTagName("Schedule")(0)
        ' The result is frequency, day and time joined by spaces, for example "daily everyday 9:30
        ' AM". Callers match only its start, so the time's format is left unchecked.
        Return schedule.Attributes("frequency").Value & " " & schedule.Attributes("day").Value & " " & schedule.Attributes("time").Value
    End Function

    ''' <summary>Selects a folder below the desktop in the folder tree, expanding as a user would.</summary>
    Private Shared Sub SelectFolder(ByVal form As Form, ByVal tree As ExpTreeLib.ExpTree, ByVal folder As String)
        ProgramRunner.Run(form, Sub()
                                    Dim node As TreeNode = tree.Nodes(0)
                                    ' The desktop's own path is cut off the front, and the rest is
                                    ' split on forward slashes. For example, with the desktop at D
                                    ' and the folder D/Vabc123/Photos, the walk goes through
                                    ' Vabc123 and then Photos.
                                    For Each part As String In folder.Substring(node.Tag.Path.Length).Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                                        ' Each node is expanded before its children are searched,
                                        ' because the tree loads child nodes on expand.
                                        node.Expand()
                                        node = node.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = part)
                                    Next
                                    tree.SelectedNode = node
                                End Sub)
    End Sub

    Private Shared Sub Login(ByVal app As ProgramRunner, ByVal user As String)
        ' Submit was posted and opens this dialog modally, so the test waits for it before filling
        ' it in.
        Dim dialog As LoginInfo = app.Form(Of LoginInfo)()
        ProgramRunner.Run(dialog, Sub()
                                      dialog.txtUserName.Text = user
                                      dialog.txtPassword.Text = "secret"
                                      ' OK closes the dialog through its DialogResult, and the
                                      ' form then saves the job with this account.
                                      dialog.OK.PerformClick()
                                  End Sub)
    End Sub

    Private Function OpenNewSchedule(ByVal app As ProgramRunner) As NewSchedule
        Dim main As Main = app.MainWindow()
        ProgramRunner.Run(main, Sub() main.NewBackupToolStripMenuItem.PerformClick())
        Return FillNewSchedule(app)
    End Function

    ''' <summary>Adds the two folders and the job name in the open New Backup window.</summary>
    Private Function FillNewSchedule(ByVal app As ProgramRunner) As NewSchedule
        Dim form As NewSchedule = app.Form(Of NewSchedule)()
        SelectFolder(form, form.ExpTree1, Path.Combine(Source, "Documents"))
        ' Button3 adds the first folder and the context menu's Add to Backup adds the second, so
        ' both ways of adding are exercised.
        ProgramRunner.Run(form, Sub() form.Button3.PerformClick())
        SelectFolder(form, form.ExpTree1, Path.Combine(Source, "Photos"))
        ProgramRunner.Run(form, Sub()
                                    form.AddToBackupToolStripMenuItem.PerformClick()
                                    form.txtJobName.Text = Job
                                End Sub)
        Return form
    End Function

    <Theory>
    <InlineData("daily", "daily everyday", "Daily at 09:30 every 1 day(s)")>
    <InlineData("weekly", "weekly Wednesday", "Weekly at 09:30 on Wednesday every 1 week(s)")>
    <InlineData("monthly", "monthly 17", "Monthly at 09:30 on day(s) 17")>
    Public Sub NewScheduledJobWritesItsIndexAndItsTask(ByVal frequency As String, ByVal schedule As String, ByVal trigger As String)
        Using app As New ProgramRunner()
            Dim form As NewSchedule = OpenNewSchedule(app)
            ProgramRunner.Run(form, Sub()
                                        Dim time As New DateTime(2026, 12, 15, 9, 30, 0)
                                        Select Case frequency
                                            Case "daily"
                                                form.dtpDaily.Value = time
                                            Case "weekly"
                                                form.chkWeekly.Checked = True
                                                form.cbWeekDays.SelectedItem = "Wednesday"
                                                form.dtpWeekly.Value = time
                                            Case "monthly"
                                                form.chkMonthly.Checked = True
                                                ' The calendar's selected day is the day of month
                                                ' that the index stores and the trigger repeats as
                                                ' day(s) 17.
                                                form.MonthCalendar1.SetDate(New DateTime(2026, 12, 17))
                                                form.dtpMonthly.Value = time
                                        End Select
                                    End Sub)
            ' This uses Post because Submit opens the modal login dialog that Login answers.
            ProgramRunner.Post(form, Sub() form.Button2.PerformClick())
            Login(app, "backupuser")
            ' The form being disposed shows that the save went through without an error box
            ' holding it open.
            Assert.True(ProgramRunner.Eventually(app.MainWindow(), Function() form.IsDisposed))

            Assert.Equal({Path.Combine(Source, "Documents"), Path.Combine(Source, "Photos")}, IndexFolders(Job))
            ' StartsWith is used because the index's time attribute follows the frequency and the
            ' day.
            Assert.StartsWith(schedule, IndexSchedule(Job))
            Dim task As String() = File.ReadAllLines(TaskFile(Job))
            ' Every Assert.Contains below matches one whole line of the task file, so the exact
            ' spacing of each key=value line matters.
            Assert.Contains("Account=backupuser", task)
            Assert.Contains("Parameters=veltarix@localhost " & Job, task)
            ' The launcher path is built with a backslash, not Path.Combine, so this is the exact
            ' form written into the task.
            Assert.Contains("ApplicationName=" & ProgramRunner.ProgramFolder & "\VeltaRixLauncher.exe", task)
            Assert.Contains("Trigger=" & trigger, task)
        End Using
    End Sub

    <Fact>
    Public Sub ManualJobRunsTheLauncherAndTheFoldersArrive()
        Dim key As String = Path.Combine(ProgramRunner.ProgramFolder, "ssh_keys")
        ' A key pair is made only if none exists yet. Its public half becomes the server account's
        ' authorized_keys, so the launcher can log in with the private half.
        If Not File.Exists(key) Then Process.Start("ssh-keygen", "-q -t rsa -N """" -f " & key).WaitForExit()
        Directory.CreateDirectory("/home/veltarix/.ssh")
        File.Copy(key & ".pub", "/home/veltarix/.ssh/authorized_keys", True)
        ' The launcher must copy each folder under a folder named after the job in that account's
        ' home, keeping each folder's own name.
        Dim arrived As String = Path.Combine("/home/veltarix", Job, "Photos", "Beach.jpg")
        Try
            Using app As New ProgramRunner()
                Dim form As NewSchedule = OpenNewSchedule(app)
                ProgramRunner.Run(form, Sub()
                                            ' A manual job asks for no login and starts the
                                            ' launcher at once, so Run can be used instead of
                                            ' Post.
                                            form.ChkManual.Checked = True
                                            form.Button2.PerformClick()
                                        End Sub)
                ' The copy gets up to 30 seconds (300 tries 100 ms apart) to arrive.
                For i As Integer = 1 To 300
                    If File.Exists(arrived) Then Exit For
                    Thread.Sleep(100)
                Next
                Assert.Equal("sand", File.ReadAllText(arrived))
                Assert.Equal("dear", File.ReadAllText(Path.Combine("/home/veltarix", Job, "Documents", "Letter.txt")))
                ' A manual job writes manual for frequency, day and time, and saves no task file.
                Assert.StartsWith("manual manual manual", IndexSchedule(Job))
                Assert.False(File.Exists(TaskFile(Job)))
            End Using
        Finally
            If Directory.Exists(Path.Combine("/home/veltarix", Job)) Then Directory.Delete(Path.Combine("/home/veltarix", Job), True)
        End Try
    End Sub

    <Fact>
    Public Sub SubmitChecksNameFoldersAndKeysAndCancelCreatesNothing()
        ' Where the task of a job named Job & "/Docs" would be saved.
        Dim slashTasks As String = Path.GetDirectoryName(TaskFile(Job & "/Docs"))
        ' An existing index file named Taken makes that name count as an existing job.
        File.WriteAllText(IndexFile("Taken"), "<Index />")
        Try
            Using app As New ProgramRunner()
                Dim main As Main = app.MainWindow()
                ProgramRunner.Run(main, Sub() main.NewBackupToolStripMenuItem.PerformClick())
                Dim form As NewSchedule = app.Form(Of NewSchedule)()
                ' With no job name, Submit stops at the very first check and shows one box.
                ProgramRunner.Post(form, Sub() form.Button2.PerformClick())
                Assert.Equal("VeltaRix: Please enter a job name", app.Answer(DialogResult.OK))

                ProgramRunner.Run(form, Sub() form.txtJobName.Text = "Taken")
                ProgramRunner.Post(form, Sub() form.Button2.PerformClick())
                ' With a taken name, two boxes follow in turn: the name is reported and then the
                ' empty folder list, so both must be answered.
                Assert.Contains("Backup Job Already Exist", app.Answer(DialogResult.OK))
                Assert.Contains("Please select atleast one folder to backup", app.Answer(DialogResult.OK))
                ProgramRunner.Run(form, Sub() form.Close())
                Assert.True(ProgramRunner.Eventually(main, Function() form.IsDisposed))

                ' This opens a fresh window with both folders and Job filled in, so only the login
                ' stands between the form and saving.
                form = OpenNewSchedule(app)
                ProgramRunner.Post(form, Sub() form.Button2.PerformClick())
                Dim dialog As LoginInfo = app.Form(Of LoginInfo)()
                ' Cancel on the login dialog must show a message and leave neither the index nor
                ' the task on disk.
                ProgramRunner.Run(dialog, Sub() dialog.Cancel.PerformClick())
                Assert.Contains("Windows Credentials required", app.Answer(DialogResult.OK))
                Assert.False(File.Exists(IndexFile(Job)))
                Assert.False(File.Exists(TaskFile(Job)))

                ' A name that no index file can take: the error shows, no task is saved, the window stays.
                ProgramRunner.Run(form, Sub() form.txtJobName.Text = Job & "/Docs")
                ' A slash in the name points the index path into a folder that does not exist, so
                ' saving the index fails.
                ProgramRunner.Post(form, Sub() form.Button2.PerformClick())
                Login(app, "backupuser")
                Assert.Contains("Backup Job Not Saved", app.Answer(DialogResult.OK))
                ' Because the index failed, no task is saved, so the folder the task path would
                ' need never appears.
                Assert.False(Directory.Exists(slashTasks))
                ' The window must stay open so that the name can be corrected.
                Assert.False(ProgramRunner.Run(form, Function() form.IsDisposed))
            End Using

            ' The second run starts with keys marked as not generated.
            ProgramRunner.SetRegistry("veltarix@localhost", "False")
            Using app As New ProgramRunner()
                Dim main As Main = app.MainWindow()
                ProgramRunner.Post(main, Sub() main.NewBackupToolStripMenuItem.PerformClick())
                ' The warning comes while New Backup loads, and the window still opens after it.
                Assert.Contains("Please Generate SSH Keys First", app.Answer(DialogResult.OK))
                Dim form As NewSchedule = app.Form(Of NewSchedule)()
                ProgramRunner.Run(form, Sub() form.Button1.PerformClick())
            End Using
        Finally
            File.Delete(IndexFile("Taken"))
            ' The slashed name's task folder is removed here only if some run did create it.
            If Directory.Exists(slashTasks) Then Directory.Delete(slashTasks, True)
        End Try
    End Sub

    <Fact>
    Public Sub WithoutSshKeysAWeeklyJobTakesThePreselectedDay()
        ProgramRunner.SetRegistry("veltarix@localhost", "False")
        Using app As New ProgramRunner()
            Dim main As Main = app.MainWindow()
            ProgramRunner.Post(main, Sub() main.NewBackupToolStripMenuItem.PerformClick())
            Assert.Contains("Please Generate SSH Keys First", app.Answer(DialogResult.OK))
            ' Load goes on once the box has closed, and ends with a weekday chosen.
            Dim shown As NewSchedule = app.Form(Of NewSchedule)()
            ' Load goes on after the box and leaves the weekday list at index 0. The trigger below
            ' shows that this means Monday when no day is picked.
            Assert.True(ProgramRunner.Eventually(shown, Function() shown.cbWeekDays.SelectedIndex = 0))
            Dim form As NewSchedule = FillNewSchedule(app)
            ProgramRunner.Run(form, Sub()
                                        form.chkWeekly.Checked = True
                                        form.dtpWeekly.Value = New DateTime(2026, 12, 15, 9, 30, 0)
                                    End Sub)
            ProgramRunner.Post(form, Sub() form.Button2.PerformClick())
            Login(app, "backupuser")
            Assert.True(ProgramRunner.Eventually(main, Function() form.IsDisposed))
            ' Because no weekday was chosen, the trigger must use the preselected Monday.
            Assert.Contains("Trigger=Weekly at 09:30 on Monday every 1 week(s)", File.ReadAllLines(TaskFile(Job)))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutTheBackupsFolderEditListsNothingAndNewCreatesIt()
        Dim backups As String = Path.Combine(ProgramRunner.ProgramFolder, "Backups")
        ' Backups is moved aside rather than deleted, so the finally block can put it back.
        Directory.Move(backups, backups & ".aside")
        Try
            Using app As New ProgramRunner()
                Dim main As Main = app.MainWindow()
                ProgramRunner.Run(main, Sub() main.EditBackupToolStripMenuItem.PerformClick())
                Dim edit As EditSchedule = app.Form(Of EditSchedule)()
                ' With no Backups folder, Edit's job list is simply empty and no error is raised.
                Assert.Equal(0, ProgramRunner.Run(edit, Function() edit.cbPreviousJobs.Items.Count))
                ' Submit with no job picked asks for one and writes nothing.
                ProgramRunner.Post(edit, Sub() edit.Button2.PerformClick())
                Assert.Equal("VeltaRix: Please select a backup job", app.Answer(DialogResult.OK))
                ' Submit without a job must not create the Backups folder.
                Assert.False(Directory.Exists(backups))
                ProgramRunner.Run(edit, Sub() edit.Close())

                Dim form As NewSchedule = OpenNewSchedule(app)
                ProgramRunner.Post(form, Sub() form.Button2.PerformClick())
                Login(app, "backupuser")
                Assert.True(ProgramRunner.Eventually(main, Function() form.IsDisposed))
                ' Saving a new job must create the missing Backups folder and write its index
                ' there.
                Assert.Equal({Path.Combine(Source, "Documents"), Path.Combine(Source, "Photos")}, IndexFolders(Job))
            End Using
        Finally
            ' Any Backups folder this test created is removed before the saved one moves back into
            ' place.
            If Directory.Exists(backups) Then Directory.Delete(backups, True)
            Directory.Move(backups & ".aside", backups)
        End Try
    End Sub

    Private Sub SaveDailyJob()
        ' The index is written in the same form the program saves: daily, every day, 9:30 AM, with
        ' one folder, Documents.
        File.WriteAllText(IndexFile(Job), "<?xml version=""1.0"" encoding=""utf-8""?><Index><Schedule frequency=""daily"" day=""everyday"" time=""9:30 AM"" firstrun=""True"" lastruntime=""Never"" />" &
                          "<Folders><Folder path=""" & Path.Combine(Source, "Documents") & """ /></Folders></Index>")
        ' The matching task is made directly through the TaskScheduler library, daily at 9:30
        ' every 1 day, under the same name the program uses.
        Dim task As TaskScheduler.Task = New TaskScheduler.Scheduler().Tasks.NewTask("VeltaRix" & Job)
        task.Triggers.Add(New TaskScheduler.DailyTrigger(9, 30, 1))
        task.Save()
    End Sub

    Private Function OpenEditSchedule(ByVal app As ProgramRunner) As EditSchedule
        Dim main As Main = app.MainWindow()
        ProgramRunner.Run(main, Sub() main.EditBackupToolStripMenuItem.PerformClick())
        Dim form As EditSchedule = app.Form(Of EditSchedule)()
        ' Selecting the job in the list loads its index into the form.
        ProgramRunner.Run(form, Sub() form.cbPreviousJobs.SelectedItem = Job)
        Return form
    End Function

    <Fact>
    Public Sub EditingAJobRewritesItsIndexAndReplacesItsTask()
        SaveDailyJob()
        Using app As New ProgramRunner()
            Dim form As EditSchedule = OpenEditSchedule(app)
            ' The daily schedule and the single folder from the index must show in the form.
            Assert.True(ProgramRunner.Run(form, Function() form.chkDaily.Checked AndAlso form.SelectedFolders.Items.Count = 1 AndAlso form.cbPreviousJobs.Items.Contains(Job)))
            Assert.Equal("09:30", ProgramRunner.Run(form, Function() form.dtpDaily.Value.ToString("HH:mm")))

            SelectFolder(form, form.ExpTree1, Path.Combine(Source, "Photos"))
            ProgramRunner.Run(form, Sub()
                                        ' Photos is added next to Documents, and the schedule is
                                        ' switched to weekly on Friday at 18:05.
                                        form.Button3.PerformClick()
                                        form.chkWeekly.Checked = True
                                        form.cbWeekDays.SelectedItem = "Friday"
                                        form.dtpWeekly.Value = New DateTime(2026, 12, 15, 18, 5, 0)
                                    End Sub)
            ProgramRunner.Post(form, Sub() form.Button2.PerformClick())
            Login(app, "backupuser")
            Assert.True(ProgramRunner.Eventually(app.MainWindow(), Function() form.IsDisposed))

            Assert.Equal({Path.Combine(Source, "Documents"), Path.Combine(Source, "Photos")}, IndexFolders(Job))
            Assert.StartsWith("weekly Friday", IndexSchedule(Job))
            Dim task As String() = File.ReadAllLines(TaskFile(Job))
            Assert.Contains("Trigger=Weekly at 18:05 on Friday every 1 week(s)", task)
            ' The old daily trigger must be gone: the task is replaced, not given a second
            ' trigger.
            Assert.DoesNotContain(task, Function(line) line.StartsWith("Trigger=Daily"))
        End Using
    End Sub

    <Fact>
    Public Sub EditingAMonthlyJobInAMonthFirstCultureKeepsItsDay()
        File.WriteAllText(IndexFile(Job), "<?xml version=""1.0"" encoding=""utf-8""?><Index><Schedule frequency=""monthly"" day=""17"" time=""9:30 AM"" firstrun=""True"" lastruntime=""Never"" />" &
                          "<Folders><Folder path=""" & Path.Combine(Source, "Documents") & """ /></Folders></Index>")
        Using app As New ProgramRunner()
            Dim main As Main = app.MainWindow()
            ' A month-first culture is set on the program's thread, where the index's day 17 must
            ' still be read as a day of the month.
            ProgramRunner.Run(main, Sub() Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US"))
            Dim form As EditSchedule = OpenEditSchedule(app)
            ' The calendar's day and the time picker must both come from the index: day 17 and
            ' 09:30.
            Assert.Equal("17 09:30", ProgramRunner.Run(form, Function() form.MonthCalendar1.TodayDate.Day & " " & form.dtpMonthly.Value.ToString("HH:mm")))

            ProgramRunner.Post(form, Sub() form.Button2.PerformClick())
            Login(app, "backupuser")
            Assert.True(ProgramRunner.Eventually(main, Function() form.IsDisposed))
            Assert.StartsWith("monthly 17", IndexSchedule(Job))
            Assert.Contains("Trigger=Monthly at 09:30 on day(s) 17", File.ReadAllLines(TaskFile(Job)))
        End Using
    End Sub

    ''' <summary>
    ''' Yes removes both the task and the index; No removes only the task; Cancel keeps both.
    ''' </summary>
    <Theory>
    <InlineData(DialogResult.Yes, False, False)>
    <InlineData(DialogResult.No, False, True)>
    <InlineData(DialogResult.Cancel, True, True)>
    Public Sub DeletingAJobRemovesTheTaskAndOnYesTheIndex(ByVal answer As DialogResult, ByVal taskLeft As Boolean, ByVal indexLeft As Boolean)
        SaveDailyJob()
        Using app As New ProgramRunner()
            Dim form As EditSchedule = OpenEditSchedule(app)
            ' This uses Post because Button5 asks about the backup file in a modal box.
            ProgramRunner.Post(form, Sub() form.Button5.PerformClick())
            Assert.Contains("Remove Backup File Too ?", app.Answer(answer))
            ' Whatever the first answer, a second box follows, and OK closes it.
            app.Answer(DialogResult.OK)

            ' The click goes on after its last message box closes: the index file goes, then the job
            ' list is read again, which is awaited before the files are checked.
            ProgramRunner.Eventually(form, Function() form.cbPreviousJobs.Items.Contains(Job) = indexLeft)
            ' The job list is awaited first, because the click deletes the index and then reads
            ' the list again only after its last box closes.
            Assert.Equal(taskLeft, File.Exists(TaskFile(Job)))
            Assert.Equal(indexLeft, File.Exists(IndexFile(Job)))
            Assert.Equal(indexLeft, ProgramRunner.Run(form, Function() form.cbPreviousJobs.Items.Contains(Job)))
        End Using
    End Sub
End Class
