' Stand-in for the Windows Task Scheduler, written for this project.
' Compile-only: the Task Scheduler 2.0 COM names used by code the program never reaches.
' Nothing is behind them; every service call throws NotSupportedException.

Public Class TaskSchedulerClass
    Public Sub Connect()
        Throw New NotSupportedException("The Task Scheduler service is not available.")
    End Sub

    Public Function NewTask(ByVal flags As Integer) As ITaskDefinition
        Throw New NotSupportedException("The Task Scheduler service is not available.")
    End Function

    Public Function GetFolder(ByVal path As String) As ITaskFolder
        Throw New NotSupportedException("The Task Scheduler service is not available.")
    End Function
End Class

Public Class TaskScheduler
    Inherits TaskSchedulerClass
End Class

Public Interface ITaskDefinition
    ReadOnly Property RegistrationInfo As IRegistrationInfo
    ReadOnly Property Settings As ITaskSettings
    ReadOnly Property Principal As IPrincipal
    ReadOnly Property Triggers As ITriggerCollection
    ReadOnly Property Actions As IActionCollection
End Interface

Public Interface IRegistrationInfo
    Property Author As String
    Property Description As String
End Interface

Public Interface ITaskSettings
    Property DisallowStartIfOnBatteries As Boolean
    Property Hidden As Boolean
    Property StartWhenAvailable As Boolean
    Property WakeToRun As Boolean
    Property StopIfGoingOnBatteries As Boolean
    Property RunOnlyIfIdle As Boolean
End Interface

Public Interface IPrincipal
    Property LogonType As _TASK_LOGON_TYPE
End Interface

Public Interface ITriggerCollection
    Function Create(ByVal type As _TASK_TRIGGER_TYPE2) As ITrigger
End Interface

Public Interface ITrigger
    Property Id As String
    Property StartBoundary As String
    Property EndBoundary As String
End Interface

Public Interface ITimeTrigger
    Inherits ITrigger
End Interface

Public Interface IDailyTrigger
    Inherits ITrigger
    Property DaysInterval As Short
End Interface

Public Interface IWeeklyTrigger
    Inherits ITrigger
    Property DaysOfWeek As Short
    Property WeeksInterval As Short
End Interface

Public Interface IMonthlyTrigger
    Inherits ITrigger
    Property DaysOfMonth As Integer
End Interface

Public Interface IActionCollection
    Function Create(ByVal type As _TASK_ACTION_TYPE) As IAction
End Interface

Public Interface IAction
    Property Id As String
End Interface

Public Interface IExecAction
    Inherits IAction
    Property Path As String
    Property Arguments As String
    Property WorkingDirectory As String
End Interface

Public Interface IShowMessageAction
    Inherits IAction
    Property Title As String
    Property MessageBody As String
End Interface

Public Interface ITaskFolder
    Function RegisterTaskDefinition(ByVal path As String, ByVal definition As ITaskDefinition, ByVal flags As Integer,
                                    ByVal userId As String, ByVal password As String, ByVal logonType As _TASK_LOGON_TYPE,
                                    Optional ByVal sddl As String = "") As IRegisteredTask
End Interface

Public Interface IRegisteredTask
    Function Run(ByVal parameters As Object) As IRunningTask
End Interface

Public Interface IRunningTask
End Interface

''' <summary>
''' Numbered from 0 here, with no TASK_TRIGGER_EVENT; in the Task Scheduler 2.0 API TIME is 1, DAILY
''' 2, WEEKLY 3 and MONTHLY 4.
''' </summary>
Public Enum _TASK_TRIGGER_TYPE2
    TASK_TRIGGER_TIME
    TASK_TRIGGER_DAILY
    TASK_TRIGGER_WEEKLY
    TASK_TRIGGER_MONTHLY
End Enum

''' <summary>
''' SHOW_MESSAGE is 1 here but 7 in the Task Scheduler 2.0 API.
''' </summary>
Public Enum _TASK_ACTION_TYPE
    TASK_ACTION_EXEC
    TASK_ACTION_SHOW_MESSAGE
End Enum

''' <summary>
''' TASK_CREATE_OR_UPDATE is 0 here but 6 in the Task Scheduler 2.0 API.
''' </summary>
Public Enum _TASK_CREATION
    TASK_CREATE_OR_UPDATE
End Enum

''' <summary>
''' Both values are 0 and 1 here; in the Task Scheduler 2.0 API INTERACTIVE_TOKEN is 3 and
''' SERVICE_ACCOUNT is 5.
''' </summary>
Public Enum _TASK_LOGON_TYPE
    TASK_LOGON_INTERACTIVE_TOKEN
    TASK_LOGON_SERVICE_ACCOUNT
End Enum
