Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ' TODO: issue 8: Communications, e-mail, FTP, SNMP, network copy, time, device, acquisition mode (EVENTS.md group D)

End Class
