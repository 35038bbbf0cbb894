Namespace My

    ''' <summary>
    ''' The program's start (MyType WindowsForms): MonitorForm is the main window, and the program
    ''' ends when it closes.
    ''' </summary>
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Attendance.Terminal.My.Forms.MonitorForm
        End Sub

    End Class

End Namespace
