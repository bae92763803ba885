Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend Class MyApplication
        Private objCommon As Common

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.objCommon = New Common

            Me.IsSingleInstance = True
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PelteTro.My.Forms.SplashScreen
        End Sub

       
        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
            objCommon.CloseConnection()
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            If Not Environment.UserName.ToString.ToUpper = "SYSTEM" Then
                If Not objCommon.CheckUser(Environment.UserName.ToString, "Administrators") Then
                    objCommon.MessageShow_Success(Environment.UserName.ToString & " is not a Child Safe Parental Control Administrator. Only accounts setup as administrators in Child Safe Parental Controls are permitted to run the Child Safe Parental Controls program. Login to this computer with an account that has Child Safe Parental Controls administrator privileges and try again.")
                    End
                End If
            End If

            Try
                objCommon.Setconnection()
            Catch ex As Exception
                End
            Finally
                GC.Collect()
            End Try

            objCommon.WriteToRegistry()

            My.Forms.frmOptions.GetWarningSettings(True)
        End Sub

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance

        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException

        End Sub
    End Class
End Namespace
