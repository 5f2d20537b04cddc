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

End Class
