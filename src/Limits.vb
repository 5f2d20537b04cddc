''' <summary>
''' One numeric setting: its setup key, the control that shows it, and the range its check allows.
''' A word such as "AUTO" or "OFF" may stand in place of a number where the setting takes one.
''' </summary>
Public Class Limits
    Public Name As String
    Public myBox As Object
    Public minValue As Decimal
    Public maxValue As Decimal
    Public word As String

    Public Sub New(ByVal box As Object, ByVal min As Decimal, ByVal max As Decimal, Optional ByVal allowedWord As String = "")
        Name = box.Name.Replace("DASH", "-")
        myBox = box
        minValue = min
        maxValue = max
        word = allowedWord
    End Sub
End Class
