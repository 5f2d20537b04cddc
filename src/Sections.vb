''' <summary>
''' A section of the setup file and the tab pages that hold the controls of its keys.
''' </summary>
Public Class Sections
    Public sectionName As String
    Public tabName() As String

    Public Sub New(ByVal name As String, ByVal ParamArray pages() As String)
        sectionName = name
        tabName = pages
    End Sub
End Class
