Namespace My

    ' EvleVel.exe starts with its Live Update window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New frmLiveUpdate()
        End Sub
    End Class
End Namespace
