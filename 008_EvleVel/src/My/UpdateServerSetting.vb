Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' The update server that SetconnectionSQL(Boolean) connects to; this machine unless
        ''' EvleVel.exe.config says otherwise.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")> _
        Public ReadOnly Property UpdateServer() As String
            Get
                Return CType(Me("UpdateServer"), String)
            End Get
        End Property
    End Class
End Namespace
