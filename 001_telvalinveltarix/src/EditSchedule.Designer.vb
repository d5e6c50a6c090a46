<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditSchedule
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
        Me.Button5 = New System.Windows.Forms.Button
        Me.cbPreviousJobs = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.SelectedFolders = New System.Windows.Forms.ListView
        Me.SelectedFileStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpTree1 = New ExpTreeLib.ExpTree
        Me.LocalFileStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddToBackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkManual = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtpMonthly = New System.Windows.Forms.DateTimePicker
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar
        Me.chkMonthly = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtpWeekly = New System.Windows.Forms.DateTimePicker
        Me.cbWeekDays = New System.Windows.Forms.ComboBox
        Me.chkWeekly = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpDaily = New System.Windows.Forms.DateTimePicker
        Me.chkDaily = New System.Windows.Forms.RadioButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SelectedFileStrip.SuspendLayout()
        Me.LocalFileStrip.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.cbPreviousJobs)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(863, 64)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Group Name---------------------------------------------------------Select Backup" & _
            ""
        '
        'Button5
        '
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.Location = New System.Drawing.Point(621, 29)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(187, 23)
        Me.Button5.TabIndex = 2
        Me.Button5.Text = "Delete Selected Schedule"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'cbPreviousJobs
        '
        Me.cbPreviousJobs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPreviousJobs.FormattingEnabled = True
        Me.cbPreviousJobs.Location = New System.Drawing.Point(319, 29)
        Me.cbPreviousJobs.Name = "cbPreviousJobs"
        Me.cbPreviousJobs.Size = New System.Drawing.Size(286, 23)
        Me.cbPreviousJobs.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cbPreviousJobs, "Select Job To Modify")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(199, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Group Name"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 577)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(863, 55)
        Me.Panel1.TabIndex = 2
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Button2)
        Me.Panel5.Controls.Add(Me.Button1)
        Me.Panel5.Location = New System.Drawing.Point(647, 9)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(209, 37)
        Me.Panel5.TabIndex = 0
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(104, 2)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(102, 33)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Submit"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(102, 33)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Cancel"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 64)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Size = New System.Drawing.Size(863, 513)
        Me.SplitContainer1.SplitterDistance = 617
        Me.SplitContainer1.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.SelectedFolders)
        Me.GroupBox2.Controls.Add(Me.ExpTree1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(617, 513)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Folder Selection"
        '
        'Button4
        '
        Me.Button4.Image = Global.telvalin.veltarix.My.Resources.Resources.Icon_back_1
        Me.Button4.Location = New System.Drawing.Point(308, 242)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(24, 23)
        Me.Button4.TabIndex = 5
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = Global.telvalin.veltarix.My.Resources.Resources.Icon_forward_1
        Me.Button3.Location = New System.Drawing.Point(308, 95)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(24, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.UseVisualStyleBackColor = True
        '
        'SelectedFolders
        '
        Me.SelectedFolders.CheckBoxes = True
        Me.SelectedFolders.ContextMenuStrip = Me.SelectedFileStrip
        Me.SelectedFolders.Dock = System.Windows.Forms.DockStyle.Right
        Me.SelectedFolders.Location = New System.Drawing.Point(378, 17)
        Me.SelectedFolders.Name = "SelectedFolders"
        Me.SelectedFolders.Size = New System.Drawing.Size(236, 493)
        Me.SelectedFolders.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.SelectedFolders, "Selected Folders")
        Me.SelectedFolders.UseCompatibleStateImageBehavior = False
        Me.SelectedFolders.View = System.Windows.Forms.View.List
        '
        'SelectedFileStrip
        '
        Me.SelectedFileStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2})
        Me.SelectedFileStrip.Name = "LocalFileStrip"
        Me.SelectedFileStrip.Size = New System.Drawing.Size(191, 26)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(190, 22)
        Me.ToolStripMenuItem2.Text = "Remove From Backup"
        '
        'ExpTree1
        '
        Me.ExpTree1.AllowDrop = True
        Me.ExpTree1.ContextMenuStrip = Me.LocalFileStrip
        Me.ExpTree1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExpTree1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ExpTree1.Location = New System.Drawing.Point(3, 17)
        Me.ExpTree1.Name = "ExpTree1"
        Me.ExpTree1.ShowRootLines = False
        Me.ExpTree1.Size = New System.Drawing.Size(257, 493)
        Me.ExpTree1.StartUpDirectory = ExpTreeLib.ExpTree.StartDir.Desktop
        Me.ExpTree1.TabIndex = 2
        '
        'LocalFileStrip
        '
        Me.LocalFileStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToBackupToolStripMenuItem})
        Me.LocalFileStrip.Name = "LocalFileStrip"
        Me.LocalFileStrip.Size = New System.Drawing.Size(156, 26)
        '
        'AddToBackupToolStripMenuItem
        '
        Me.AddToBackupToolStripMenuItem.Name = "AddToBackupToolStripMenuItem"
        Me.AddToBackupToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.AddToBackupToolStripMenuItem.Text = "Add To Backup"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.chkManual)
        Me.GroupBox3.Controls.Add(Me.GroupBox6)
        Me.GroupBox3.Controls.Add(Me.chkMonthly)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.chkWeekly)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.chkDaily)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(242, 513)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Scheduling Options"
        '
        'chkManual
        '
        Me.chkManual.AutoSize = True
        Me.chkManual.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkManual.Location = New System.Drawing.Point(3, 452)
        Me.chkManual.Name = "chkManual"
        Me.chkManual.Padding = New System.Windows.Forms.Padding(2, 10, 0, 0)
        Me.chkManual.Size = New System.Drawing.Size(236, 29)
        Me.chkManual.TabIndex = 13
        Me.chkManual.TabStop = True
        Me.chkManual.Text = "Manual"
        Me.chkManual.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.dtpMonthly)
        Me.GroupBox6.Controls.Add(Me.MonthCalendar1)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox6.ForeColor = System.Drawing.Color.White
        Me.GroupBox6.Location = New System.Drawing.Point(3, 235)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(236, 217)
        Me.GroupBox6.TabIndex = 12
        Me.GroupBox6.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 195)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 15)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Time"
        '
        'dtpMonthly
        '
        Me.dtpMonthly.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpMonthly.Location = New System.Drawing.Point(89, 190)
        Me.dtpMonthly.Name = "dtpMonthly"
        Me.dtpMonthly.Size = New System.Drawing.Size(144, 21)
        Me.dtpMonthly.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.dtpMonthly, "Time To Run The Job")
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MonthCalendar1.Location = New System.Drawing.Point(3, 17)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.MonthCalendar1, "Select Date For Monthly Scheduling")
        '
        'chkMonthly
        '
        Me.chkMonthly.AutoSize = True
        Me.chkMonthly.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkMonthly.Location = New System.Drawing.Point(3, 206)
        Me.chkMonthly.Name = "chkMonthly"
        Me.chkMonthly.Padding = New System.Windows.Forms.Padding(2, 10, 0, 0)
        Me.chkMonthly.Size = New System.Drawing.Size(236, 29)
        Me.chkMonthly.TabIndex = 11
        Me.chkMonthly.TabStop = True
        Me.chkMonthly.Text = "Monthly"
        Me.chkMonthly.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.dtpWeekly)
        Me.GroupBox5.Controls.Add(Me.cbWeekDays)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox5.Location = New System.Drawing.Point(3, 129)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(236, 77)
        Me.GroupBox5.TabIndex = 10
        Me.GroupBox5.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Time"
        '
        'dtpWeekly
        '
        Me.dtpWeekly.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpWeekly.Location = New System.Drawing.Point(89, 46)
        Me.dtpWeekly.Name = "dtpWeekly"
        Me.dtpWeekly.Size = New System.Drawing.Size(144, 21)
        Me.dtpWeekly.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.dtpWeekly, "Time To Run The Job")
        '
        'cbWeekDays
        '
        Me.cbWeekDays.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbWeekDays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbWeekDays.FormattingEnabled = True
        Me.cbWeekDays.Items.AddRange(New Object() {"Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday", "Sunday"})
        Me.cbWeekDays.Location = New System.Drawing.Point(3, 17)
        Me.cbWeekDays.Name = "cbWeekDays"
        Me.cbWeekDays.Size = New System.Drawing.Size(230, 23)
        Me.cbWeekDays.TabIndex = 0
        '
        'chkWeekly
        '
        Me.chkWeekly.AutoSize = True
        Me.chkWeekly.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkWeekly.Location = New System.Drawing.Point(3, 100)
        Me.chkWeekly.Name = "chkWeekly"
        Me.chkWeekly.Padding = New System.Windows.Forms.Padding(2, 10, 0, 0)
        Me.chkWeekly.Size = New System.Drawing.Size(236, 29)
        Me.chkWeekly.TabIndex = 9
        Me.chkWeekly.TabStop = True
        Me.chkWeekly.Text = "Weekly"
        Me.chkWeekly.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.dtpDaily)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox4.Location = New System.Drawing.Point(3, 46)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(236, 54)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Time"
        '
        'dtpDaily
        '
        Me.dtpDaily.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpDaily.Location = New System.Drawing.Point(77, 20)
        Me.dtpDaily.Name = "dtpDaily"
        Me.dtpDaily.Size = New System.Drawing.Size(144, 21)
        Me.dtpDaily.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.dtpDaily, "Time To Run The Job")
        '
        'chkDaily
        '
        Me.chkDaily.AutoSize = True
        Me.chkDaily.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkDaily.Location = New System.Drawing.Point(3, 17)
        Me.chkDaily.Name = "chkDaily"
        Me.chkDaily.Padding = New System.Windows.Forms.Padding(2, 10, 0, 0)
        Me.chkDaily.Size = New System.Drawing.Size(236, 29)
        Me.chkDaily.TabIndex = 7
        Me.chkDaily.TabStop = True
        Me.chkDaily.Text = "Daily"
        Me.chkDaily.UseVisualStyleBackColor = True
        '
        'EditSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ClientSize = New System.Drawing.Size(863, 632)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "EditSchedule"
        Me.Text = "EditSchedule"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.SelectedFileStrip.ResumeLayout(False)
        Me.LocalFileStrip.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cbPreviousJobs As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkManual As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpMonthly As System.Windows.Forms.DateTimePicker
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents chkMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpWeekly As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbWeekDays As System.Windows.Forms.ComboBox
    Friend WithEvents chkWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpDaily As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkDaily As System.Windows.Forms.RadioButton
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents SelectedFolders As System.Windows.Forms.ListView
    Friend WithEvents ExpTree1 As ExpTreeLib.ExpTree
    Friend WithEvents SelectedFileStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocalFileStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddToBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button5 As System.Windows.Forms.Button
End Class
