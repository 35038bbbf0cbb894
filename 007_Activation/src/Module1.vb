''' <summary>
''' Exposes one public Byte field shared across the whole project.
''' </summary>
Module Module1
    Public SystemEnvironmentEnvironment As Byte
End Module
