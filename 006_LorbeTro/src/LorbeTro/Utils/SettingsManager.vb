' Declares a module whose only member is the private read-only string cryptoKey.
Namespace LorbeTro.Utils
Public Module SettingsManager

    ''' <summary>
    ''' ReadOnly, so only its declaration or the module's constructor may assign it.
    ''' </summary>
    Private ReadOnly cryptoKey As String

End Module
End Namespace
