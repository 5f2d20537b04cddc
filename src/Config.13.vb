Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ' TODO: issue 7: Current events, relay module, probes, harmonics and recording (EVENTS.md group C)

End Class
