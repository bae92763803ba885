Option Strict On
Option Explicit On


Namespace My

    ' The start: FrmMain is the main form; it hides itself and works from the tray icon.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.EvreRen.FrmMain
        End Sub

    End Class
End Namespace
