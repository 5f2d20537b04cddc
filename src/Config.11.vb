Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ' TODO: Dependent options (issue 5)
    Private isAN8Enable As Boolean
    ' TODO: issue 5
    Private Sub Buttons_CheckedChanged(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 5
    Private Sub Attenuator_Model_DualVoltageMode_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 5
    Private Sub Voltage_2_Cabling_Configuration_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 5
    Private Sub dualVoltageLabel(ByVal source As TextBox, ByVal loadName As TextBox)
    End Sub
    ' TODO: issue 5
    Private Sub disableFirstCircuit()
    End Sub
    ' TODO: issue 5
    Private Sub checkAdminWebObjs()
    End Sub
    ' TODO: issue 5
    Private Sub checkSNMPObjs()
    End Sub
    ' TODO: issue 5
    Private Sub showIOTTags(ByVal method As Integer)
    End Sub

End Class
