Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ' TODO: issue 6: Channel settings (EVENTS.md group B)

End Class
