Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

' The program's forms share one registry key, one program folder and one X display, so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as the application framework starts it, on a thread of its own, and
''' reaches its open forms. Dispose closes Main, which ends the program.
''' </summary>
Public NotInheritable Class ProgramRunner
    Implements IDisposable

    Public Shared ReadOnly ProgramFolder As String = Path.GetDirectoryName(GetType(Main).Assembly.Location)
    Private ReadOnly program As Thread
    Private mainForm As Main
    ' Windows that an earlier program run left behind are not this run's.
    Private ReadOnly leftOver As Form() = OpenForms()

    Public Shared Sub SetRegistry(ByVal userName As String, ByVal sshGenerated As String)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Veltarix")
            key.SetValue("username", userName)
            key.SetValue("sshgenerated", sshGenerated)
        End Using
    End Sub

    Public Shared Function RegistryValue(ByVal name As String) As String
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Veltarix")
            Return CStr(key.GetValue(name))
        End Using
    End Function

    Public Sub New()
        program = New Thread(Sub() GetType(Main).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}}))
        program.SetApartmentState(ApartmentState.STA)
        program.IsBackground = True
        program.Start()
    End Sub

    ''' <summary>
    ''' Waits for the program to end. Under Mono, with several program runs in one process, the
    ''' message that ends the program's loop is sometimes lost once Main's window is gone (seen
    ''' after Exit); a program whose Main has closed has then ended, and Dispose ends its thread.
    ''' </summary>
    Public Function Ended() As Boolean
        For i As Integer = 1 To 200
            If program.Join(100) OrElse (mainForm IsNot Nothing AndAlso mainForm.IsDisposed) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Waits for an open form of type T.</summary>
    Public Function Form(Of T As Form)() As T
        Return CType(WaitFor(Function(f) TypeOf f Is T), T)
    End Function

    ''' <summary>Waits for Main and for its start-up (the balloon tip) to settle, as a user would.</summary>
    Public Function MainWindow() As Main
        If mainForm Is Nothing Then
            mainForm = Form(Of Main)()
            Thread.Sleep(1000)
        End If
        Return mainForm
    End Function

    ''' <summary>The open windows; the list may change while it is read, then it is read again.</summary>
    Public Shared Function OpenForms() As Form()
        Do
            Try
                Return Application.OpenForms.Cast(Of Form)().ToArray()
            Catch ex As InvalidOperationException
            End Try
        Loop
    End Function

    Private Function WaitFor(ByVal match As Func(Of Form, Boolean)) As Form
        For i As Integer = 1 To 400
            Dim found As Form = OpenForms().FirstOrDefault(Function(f) f.IsHandleCreated AndAlso Not f.IsDisposed AndAlso Not leftOver.Contains(f) AndAlso match(f))
            If found IsNot Nothing Then Return found
            Thread.Sleep(50)
        Next
        Throw New TimeoutException("No such form opened")
    End Function

    ''' <summary>
    ''' Runs code on the program's thread and waits for it. The test's execution context does
    ''' not flow along, so the program's default form instances are the ones the code sees.
    ''' </summary>
    Public Shared Function Run(Of T)(ByVal form As Form, ByVal code As Func(Of T)) As T
        Using ExecutionContext.SuppressFlow()
            Return CType(form.Invoke(code), T)
        End Using
    End Function

    Public Shared Sub Run(ByVal form As Form, ByVal code As Action)
        Using ExecutionContext.SuppressFlow()
            form.Invoke(code)
        End Using
    End Sub

    ''' <summary>Waits up to ten seconds for a condition that the program's thread checks.</summary>
    Public Shared Function Eventually(ByVal form As Form, ByVal condition As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 200
            If Run(form, condition) Then Return True
            Thread.Sleep(50)
        Next
        Return False
    End Function

    ''' <summary>Runs code on the program's thread without waiting, for a click that opens a modal window.</summary>
    Public Shared Sub Post(ByVal form As Form, ByVal code As Action)
        Using ExecutionContext.SuppressFlow()
            form.BeginInvoke(code)
        End Using
    End Sub

    ''' <summary>Waits for a message box, answers it and returns "caption: text".</summary>
    Public Function Answer(ByVal result As DialogResult) As String
        Dim box As Form = WaitFor(Function(f) f.GetType().Name = "MessageBoxForm")
        Dim text As String = box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
        Run(box, Sub() box.DialogResult = result)
        For i As Integer = 1 To 100
            If Not OpenForms().Contains(box) Then Exit For
            Thread.Sleep(50)
        Next
        Return text
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If program.IsAlive Then
            If mainForm Is Nothing Then mainForm = CType(OpenForms().FirstOrDefault(Function(f) TypeOf f Is Main AndAlso f.IsHandleCreated AndAlso Not f.IsDisposed AndAlso Not leftOver.Contains(f)), Main)
            If mainForm IsNot Nothing AndAlso Not mainForm.IsDisposed Then Run(mainForm, Sub() mainForm.Close())
            ' Under Mono the message loop can go on after Main has closed (seen after a modal
            ' dialog was cancelled), and a second program thread in the same process then
            ' stalls; such a thread is ended here.
            If Not program.Join(5000) Then
                program.Abort()
                program.Join(5000)
            End If
        End If
    End Sub
End Class
