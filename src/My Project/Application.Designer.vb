Namespace My
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        'PelteMex.exe [/pmu] [Setup.ini]: /pmu edits a microPMU parameter file; a path is opened
        'once the window is up.
        Protected Overrides Sub OnCreateMainForm()
            Dim pmu As Boolean = False
            Dim path As String = ""
            For Each arg As String In Me.CommandLineArgs
                If arg.ToLower() = "/pmu" Then pmu = True Else path = arg
            Next
            Dim form As New Global.PelteMex.Config(pmu)
            If path <> "" Then AddHandler form.Shown, Sub() form.OpenFile(path, "")
            Me.MainForm = form
        End Sub
    End Class
End Namespace
