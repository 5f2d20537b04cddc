Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ' TODO: Defaults and the other page buttons (issue 9)
    Private Sub btnDefault_Click(sender As Object, e As EventArgs)
    End Sub

End Class
