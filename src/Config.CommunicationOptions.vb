Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The second copy is checked as the first is (flagIPFixed); an invalid address is flagged on
    ''' the second copy's address box.
    ''' </summary>
    Private Sub secondNetworkCopy_Leave(sender As Object, e As EventArgs) Handles IP_Address2.Leave, IP_Mask2.Leave, IP_Gateway2.Leave, IP_DNS12.Leave, IP_DNS22.Leave
        setErrorProvider(ErrorProvider1, IP_Address2, If(flagIPFixed() = 3, "The IP address is not valid", ""))
    End Sub

    Private Sub snmpOptions(sender As Object, e As EventArgs) Handles SNMP_Trap_Version.SelectedIndexChanged, SNMP_V3_Security_Level.SelectedIndexChanged, SNMP_Trap_Server.EnabledChanged
        checkSNMPObjs()
    End Sub

    ''' <summary>
    ''' An FTP user's tab cannot be left while its boxes hold errors. The other tabs are looked at,
    ''' not SelectedTab, which Mono already sets to the tab chosen; the boxes are listed first
    ''' because GetError may add to a page's controls.
    ''' </summary>
    Private Sub FTP_tab_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles FTP_tab.Selecting
        For Each page As TabPage In FTP_tab.TabPages
            If page IsNot e.TabPage AndAlso page.Controls.OfType(Of TextBox)().ToList().Any(Function(box) ErrorProvider1.GetError(box) <> "") Then e.Cancel = True
        Next
    End Sub

    Private Sub chkRequire_FTP_Security_CheckedChanged(sender As Object, e As EventArgs) Handles chkRequire_FTP_Security.CheckedChanged
        enable_disable_Obj(chkRequire_FTP_Security.Checked, cboRequire_FTP_Security)
    End Sub

    ''' <summary>
    ''' A known provider fills in its SMTP server; Other (index 0) leaves the server to the user.
    ''' </summary>
    Private Sub cbEmail_Client_1_Provider_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbEmail_Client_1_Provider.SelectedIndexChanged
        Dim servers() As String = {"", "smtp.gmail.com", "smtp-mail.outlook.com", "smtp.mail.yahoo.com"}
        If cbEmail_Client_1_Provider.SelectedIndex > 0 Then SMTP_Server_Address.Text = servers(cbEmail_Client_1_Provider.SelectedIndex)
    End Sub

    ''' <summary>
    ''' E-mail commands are read from the POP mailbox, so its server and port are offered only
    ''' while they are on.
    ''' </summary>
    Private Sub Email_Commands_CheckedChanged(sender As Object, e As EventArgs) Handles Email_Commands.CheckedChanged
        enable_disable_Obj(Email_Commands.Checked, POP_Email_Server_Address, POP_Email_Server_Port, lbPOP_Email_Server_Address, lbPOP_Email_Server_Port, lbIncoming_Email_Protocol)
    End Sub

    Private Sub Time_Zone_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Time_Zone.SelectedIndexChanged
        setTimeZone(Time_Zone.Text, Offset_From_UTC_In_Hours.SelectedIndex)
    End Sub

    ''' <summary>
    ''' DriveScan: the model chosen is the model written; its CT ratio goes to the I6-I14
    ''' transformer ratios and its PT/AN ratio to the AN1-AN3 ratios (the fields the VFD model
    ''' governs from this page, whose copies there Two_Page_Setting_TextChanged keeps equal); Ethernet
    ''' (index 0) needs the network settings, serial does not.
    ''' </summary>
    Private Sub driveScan(sender As Object, e As EventArgs) Handles DS_model.SelectedIndexChanged, DS_CT_ratio.SelectedIndexChanged, DS_PT_AN_ratio.SelectedIndexChanged, DS_Comm.SelectedIndexChanged
        Dim ratios() As TextBox = {}
        Select Case sender.name
            Case "DS_model"
                DriveScan_Model.Text = DS_model.Text
            Case "DS_CT_ratio"
                ratios = {Current_I6_Transformer_Ratio, Current_I7_Transformer_Ratio, Current_I8_Transformer_Ratio, Current_I9_Transformer_Ratio, Current_I10_Transformer_Ratio, Current_I11_Transformer_Ratio, Current_I12_Transformer_Ratio, Current_I13_Transformer_Ratio, Current_I14_Transformer_Ratio}
            Case "DS_PT_AN_ratio"
                ratios = {AN1_E_Channel_Ratio, AN2_E_Channel_Ratio, AN3_E_Channel_Ratio}
            Case "DS_Comm"
                enable_disable_Obj(DS_Comm.SelectedIndex = 0, IP_Address_Method2, IP_Address2, IP_Mask2, IP_Gateway2, IP_DNS12, IP_DNS22, lbIP_Address_Method2, lbIP_Address2, lbIP_Mask2, lbIP_Gateway2, lbIP_DNS12, lbIP_DNS22)
        End Select
        For Each box As TextBox In ratios
            box.Text = sender.Text
        Next
    End Sub

    ''' <summary>
    ''' The acquisition mode radios and PMU_Measurement_Mode are one setting, as OpenFile sets them:
    ''' high accuracy index 0, low latency index 1.
    ''' </summary>
    Private Sub acquisitionMode(sender As Object, e As EventArgs) Handles rdHighAccuracy.CheckedChanged, rdLowLatency.CheckedChanged
        If sender.Checked Then PMU_Measurement_Mode.SelectedIndex = If(sender Is rdLowLatency, 1, 0)
    End Sub

End Class
