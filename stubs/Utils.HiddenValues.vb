' Stand-in for 006's hidden-value machinery: the first commit calls ReinitializeDates from Check's
' module constructor and does not hold it. It sets nothing, so that no call of Check fails.
Namespace LorbeTro.Utils
    Partial Module Check
        Private Sub ReinitializeDates()
        End Sub
    End Module
End Namespace
