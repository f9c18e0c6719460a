Option Strict On
Option Explicit On

Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = false
            Me.EnableVisualStyles = true
            Me.SaveMySettingsOnExit = true
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
            ' The forms read their "dd/MM/yyyy" texts and amounts with the culture they set (es-ES); under Mono
            ' Application.CurrentCulture changes only the UI culture, so the thread takes it once here.
            Global.System.Threading.Thread.CurrentThread.CurrentCulture = New Global.System.Globalization.CultureInfo("es-ES")
            Global.System.Threading.Thread.CurrentThread.CurrentUICulture = Global.System.Threading.Thread.CurrentThread.CurrentCulture
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.FullEdition.Form1
        End Sub
    End Class
End Namespace
