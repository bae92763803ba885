''' <summary>
''' Run at logon: when this machine lists a session of the logged-on account, that account is
''' recorded in LoggedUser.txt beside the program (Common.UserLog).
''' </summary>
Module Program
    Sub Main()
        If USERSESSION.ListUsers(Environment.MachineName, Environment.UserName) Then
            Dim objCommon As New Common
            objCommon.UserLog()
        End If
    End Sub
End Module
