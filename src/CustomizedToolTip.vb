''' <summary>
''' The form's tool tip.
''' </summary>
Public Class CustomizedToolTip
    Inherits ToolTip
End Class
