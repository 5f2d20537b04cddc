''' <summary>
''' Test helpers: a shown main window, and answers to the modal dialogs that the code opens.
''' </summary>
Public Module TestSupport

    ''' <summary>
    ''' The main window as the start builds it, shown so its Load runs.
    ''' </summary>
    Public Function NewWindow(Optional ByVal pmu As Boolean = False) As PelteMex.Config
        Dim form As New PelteMex.Config(pmu)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Runs action, answering every modal dialog it opens with result; gives the texts of the
    ''' dialogs answered.
    ''' </summary>
    Public Function Answering(ByVal result As DialogResult, ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If open.Modal Then
                                           ' Mono's message box draws its text, which it keeps in a field.
                                           Dim textField = open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           seen.Add(If(textField?.GetValue(open), "") & " " & String.Join(" ", open.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " & open.Text)
                                           open.DialogResult = result
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

End Module
