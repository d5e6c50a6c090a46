' Stand-in for the Windows Task Scheduler, written for this project.
' A plain task store: each saved task is a Key=Value text file "<name>.job"
' in the Tasks folder of the program folder.
Imports System.IO

Public Class Scheduler
    Public ReadOnly Property Tasks As New TaskStore
End Class

Public Class TaskStore
    Friend Shared Function FileFor(ByVal name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tasks", name & ".job")
    End Function

    ' Returns a new unsaved task; throws when a task of that name is already saved.
    Public Function NewTask(ByVal name As String) As Task
        If File.Exists(FileFor(name)) Then
            Throw New ArgumentException("A task named '" & name & "' already exists.", "name")
        End If
        Return New Task(name)
    End Function

    Public Sub Delete(ByVal name As String)
        If Not File.Exists(FileFor(name)) Then
            Throw New FileNotFoundException("No task named '" & name & "'.", FileFor(name))
        End If
        File.Delete(FileFor(name))
    End Sub
End Class

Public Class Task
    Private ReadOnly _name As String
    Private _userName As String = ""

    Friend Sub New(ByVal name As String)
        _name = name
    End Sub

    Public Property ApplicationName As String = ""
    Public Property Parameters As String = ""
    Public Property WorkingDirectory As String = ""
    Public Property Comment As String = ""
    Public ReadOnly Property Triggers As New List(Of Trigger)

    ' Only the user name is kept; the password is never stored.
    Public Sub SetAccountInformation(ByVal userName As String, ByVal password As String)
        _userName = userName
    End Sub

    ''' <summary>
    ''' Unlike the Windows Task Scheduler, which registers the task so that it runs at its trigger
    ''' times, Save here only writes the text file, overwriting any earlier file of that name.
    ''' </summary>
    Public Sub Save()
        Dim lines As New List(Of String) From {
            "Name=" & _name,
            "ApplicationName=" & ApplicationName,
            "Parameters=" & Parameters,
            "WorkingDirectory=" & WorkingDirectory,
            "Comment=" & Comment,
            "Account=" & _userName}
        For Each t As Trigger In Triggers
            lines.Add("Trigger=" & t.ToString())
        Next
        Dim file As String = TaskStore.FileFor(_name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        System.IO.File.WriteAllLines(file, lines)
    End Sub
End Class

<Flags>
Public Enum DaysOfTheWeek
    Sunday = 1
    Monday = 2
    Tuesday = 4
    Wednesday = 8
    Thursday = 16
    Friday = 32
    Saturday = 64
End Enum

Public MustInherit Class Trigger
    Protected ReadOnly Hour As Integer
    Protected ReadOnly Minute As Integer

    Protected Sub New(ByVal hour As Integer, ByVal minute As Integer)
        Me.Hour = hour
        Me.Minute = minute
    End Sub

    Protected ReadOnly Property Time As String
        Get
            Return Hour.ToString("00") & ":" & Minute.ToString("00")
        End Get
    End Property
End Class

Public Class DailyTrigger
    Inherits Trigger
    Private ReadOnly _daysInterval As Integer

    Public Sub New(ByVal hour As Integer, ByVal minute As Integer, ByVal daysInterval As Integer)
        MyBase.New(hour, minute)
        _daysInterval = daysInterval
    End Sub

    Public Overrides Function ToString() As String
        Return "Daily at " & Time & " every " & _daysInterval & " day(s)"
    End Function
End Class

Public Class WeeklyTrigger
    Inherits Trigger
    Private ReadOnly _days As DaysOfTheWeek
    Private ReadOnly _weeksInterval As Integer

    Public Sub New(ByVal hour As Integer, ByVal minute As Integer, ByVal days As DaysOfTheWeek, ByVal weeksInterval As Integer)
        MyBase.New(hour, minute)
        _days = days
        _weeksInterval = weeksInterval
    End Sub

    Public Overrides Function ToString() As String
        Return "Weekly at " & Time & " on " & _days.ToString() & " every " & _weeksInterval & " week(s)"
    End Function
End Class

Public Class MonthlyTrigger
    Inherits Trigger
    Private ReadOnly _days As Integer()

    Public Sub New(ByVal hour As Integer, ByVal minute As Integer, ByVal days As Integer())
        MyBase.New(hour, minute)
        _days = days
    End Sub

    Public Overrides Function ToString() As String
        Return "Monthly at " & Time & " on day(s) " & String.Join(", ", _days)
    End Function
End Class
