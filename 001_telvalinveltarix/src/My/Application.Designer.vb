Namespace My

    'The application framework starts the program here: Main is the main form, and the
    'program ends when Main closes.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.telvalin.veltarix.Main
            TrayIcon = Global.telvalin.veltarix.Main.VeltaRixDataSolutions
        End Sub

        'Under Mono, Main's notification icon can outlive Main (closed during Load, or with child
        'windows open), and its finalizer then fails at exit. It is disposed here, while the
        'display is still up.
        Private TrayIcon As Global.System.Windows.Forms.NotifyIcon

        Protected Overrides Sub OnShutdown()
            TrayIcon.Dispose()
            MyBase.OnShutdown()
        End Sub
    End Class
End Namespace
