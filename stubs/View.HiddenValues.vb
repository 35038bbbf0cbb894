' Stand-in for 007's hidden-value machinery: LocalDeviceRepository's shared constructor (Interfaces.vb)
' calls these, and the first commit does not hold them. They set nothing, so that the class can be
' used.
Partial Class LocalDeviceRepository
    Private Shared Sub aus()
    End Sub
    Private Shared Sub aur()
    End Sub
    Private Shared Sub auq()
    End Sub
    Private Shared Sub auo()
    End Sub
    Private Shared Sub aun()
    End Sub
    Private Shared Sub aum()
    End Sub
    Private Shared Sub bri()
    End Sub
End Class
