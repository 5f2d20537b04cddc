Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ' TODO: Open and save setup files, in both modes (issue 3)
    Private Sub ReadSetup(ByVal lines As ArrayList, ByVal isOpen As Boolean)
    End Sub
    ' TODO: issue 3
    Private Function SetValue(ByVal section As String, ByVal key As String) As String
        Return key & "="
    End Function
    ' TODO: issue 3
    Private Function Get_Set_Value(ByVal section As String, ByVal key As String, ByVal ctrl As Object, ByRef value As String, ByVal isRead As Boolean) As Boolean
        Return False
    End Function
    ' TODO: issue 3
    Private Function GetSectionName(ByVal line As String) As String
        Return line.Trim("[]".ToCharArray())
    End Function
    ' TODO: issue 3
    Private Function GetKeyName(ByVal line As String) As String
        Return line.Split("="c)(0)
    End Function
    ' TODO: issue 3
    Private Function IsBracket(ByVal line As String) As Boolean
        Return line.StartsWith("[")
    End Function
    ' TODO: issue 3
    Private Function IsCommented(ByVal line As String) As Boolean
        Return line.StartsWith(";")
    End Function
    ' TODO: issue 3
    Private Function IsDCommented(ByVal line As String) As Boolean
        Return False
    End Function
    ' TODO: issue 3
    Private Function HasSection(ByVal filename As String, ByVal section As String) As Boolean
        Return False
    End Function
    ' TODO: issue 3
    Private Function LoadResourceFile(ByVal name As String, ByVal keepComments As Boolean) As ArrayList
        Return New ArrayList
    End Function
    ' TODO: issue 3
    Private Sub setNumericBoxesType(ByVal firmware As Integer)
    End Sub
    ' TODO: issue 3
    Private Sub SetObjVisibilityAfterSetup()
    End Sub
    ' TODO: issue 3
    Private Sub setTimeZone(ByVal zone As String, ByVal offsetIndex As Integer)
    End Sub
    ' TODO: issue 3
    Private Sub DefEngetup(ByVal isV As Boolean, ByVal isVR As Boolean, ByVal isSave As Boolean)
    End Sub
    ' TODO: issue 3
    Private Sub setSetupSections()
        setupSect = {}
        setupPMUSect = {}
        TimezonesSubList = New ArrayList
    End Sub

    ' TODO: Field checks (issue 4)
    Private majordipFlag As Integer
    Private NetworkResult As Integer
    Private FixVoltConn As Integer
    ' TODO: issue 4
    Private Sub checkNumericTextboxes(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 4
    Private Sub Check_Ratios(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 4
    Private Sub majorDipFields(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 4
    Private Sub checkPorts(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 4
    Private Sub checkEmails(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 4
    Private Sub checkURLs(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 4
    Private Sub checkPasswords(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 4
    Private Sub checkEmptyText(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 4
    Private Sub checkSameText(sender As Object, e As EventArgs)
    End Sub
    ' TODO: issue 4
    Private Sub verifyEmailBlanks(ByVal firstTo As Integer, ByVal lastTo As Integer, ByVal firstCopy As Integer, ByVal lastCopy As Integer, ByVal box As TextBox)
    End Sub
    ' TODO: issue 4
    Private Function flagIPFixed() As Integer
        Return 0
    End Function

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

    ' TODO: Defaults and the other page buttons (issue 9)
    Private Sub btnDefault_Click(sender As Object, e As EventArgs)
    End Sub
End Class
