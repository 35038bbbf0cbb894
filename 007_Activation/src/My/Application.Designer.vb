Namespace My
    ''' <summary>
    ''' The program's start: MainNavigatorForm is the main window, and closing it ends the program.
    ''' </summary>
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(ApplicationServices.AuthenticationMode.Windows)
            EnableVisualStyles = True
            ShutdownStyle = ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            MainForm = New MainNavigatorForm()
        End Sub
    End Class
End Namespace
