Partial Public Class OptionsPanel
    ''' <summary>
    ''' pg runs here and again on Load.
    ''' </summary>
    Public Sub New()
        pg()
        AddHandler Me.Load, AddressOf pg
        AddHandler btApply.Click, AddressOf pj
    End Sub

    Public Event ApplyRequested As EventHandler(Of EventArgs)
End Class
