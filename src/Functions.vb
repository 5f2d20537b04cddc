Public Module Functions
    ''' <summary>
    ''' Gives the number with decpoint as its decimal separator: the local one to show a value of
    ''' the file, "." to write a shown value back.
    ''' </summary>
    Public Function changeDecimalPoint(ByVal value As String, ByVal decpoint As Char) As String
        Return value.Replace(","c, decpoint).Replace("."c, decpoint)
    End Function
End Module
