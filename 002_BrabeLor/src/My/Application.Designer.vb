Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' FrmLogin is the main form: it signs the user in, shows MDI and then only hides itself, so
    ''' the program lives until MDI_FormClosed calls Application.Exit (or the login is closed
    ''' without signing in).
    ''' </summary>
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.BrabeLor.FrmLogin
        End Sub
    End Class
End Namespace
