Public Class SelectQuery
    Inherits System.Management.SelectQuery
    Public Sub New(a As String)
        MyBase.New(a)
    End Sub
    Public Sub New(a As String, b As String)
        MyBase.New(a, b)
    End Sub
End Class
Public Class ManagementObjectSearcher
    Inherits System.Management.ManagementObjectSearcher
    Public Sub New(q As System.Management.ObjectQuery)
        MyBase.New(q)
    End Sub
End Class
Public Class ManagementObject
    Inherits System.Management.ManagementObject
End Class
