Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ' Set once the AN8 module prompt has been answered, so it is asked once.
    Private isAN8Enable As Boolean

    ''' <summary>
    ''' Every option that DisableOrEnableObjectsByTag knows by name hands itself over to it, but for
    ''' Enable_1Phase_Group_1: a group button goes to Buttons_CheckedChanged, and its case, which
    ''' unticks every group whose name is empty, is the loads page's sync (SetObjVisibilityAfterSetup).
    ''' </summary>
    Private Sub dependentOption_Changed(sender As Object, e As EventArgs) _
        Handles Require_HTTP_Authorization.CheckedChanged, Require_HTTP_Admin_Authorization.CheckedChanged, Web_Server_Command_Page.CheckedChanged, chkCalibration1.CheckedChanged,
        Enable_Data_Backup.CheckedChanged, Enable_DIG1_Events.CheckedChanged, Enable_NTP.CheckedChanged, Enable_SNTP.CheckedChanged,
        SNMPD_Polling.CheckedChanged, SNMPD_Traps.CheckedChanged, Mains_Signaling_Events.CheckedChanged, Enable_Event_Summary_Email.CheckedChanged,
        Enable_DC_Rejection.CheckedChanged, Dual_Voltage_Mode.CheckedChanged, Enable_Modbus.CheckedChanged, Enable_NTP_Server.CheckedChanged,
        SynchrophasorMode.CheckedChanged, Enable_C37_Datastream.CheckedChanged, Enable_Data_Transfer_to_Database_Server.CheckedChanged, Enable_BACnet.CheckedChanged,
        rd14Channels.CheckedChanged, Enable_DNP3.CheckedChanged, Dual_Power_Mode.CheckedChanged, chkATT12.CheckedChanged,
        chkATT2a.CheckedChanged, chkATT34.CheckedChanged, chkATT2b.CheckedChanged, Record_Current_TDD.CheckedChanged,
        Enable_Display_Passcode.CheckedChanged, Enable_AN8DASHi_Module.CheckedChanged, Enable_AN8DASH1_Recording.CheckedChanged, Enable_AN8DASH2_Recording.CheckedChanged,
        Enable_AN8DASH3_Recording.CheckedChanged, Enable_AN8DASH4_Recording.CheckedChanged, Enable_AN8DASH5_Recording.CheckedChanged, Enable_AN8DASH6_Recording.CheckedChanged,
        Enable_AN8DASH7_Recording.CheckedChanged, Enable_AN8DASH8_Recording.CheckedChanged, rdNorreLorVFD.CheckedChanged, Enable_AN8DASH1_Events.CheckedChanged,
        Enable_AN8DASH2_Events.CheckedChanged, Enable_AN8DASH3_Events.CheckedChanged, Enable_AN8DASH4_Events.CheckedChanged, Enable_AN8DASH5_Events.CheckedChanged,
        Enable_AN8DASH6_Events.CheckedChanged, Enable_AN8DASH7_Events.CheckedChanged, Enable_AN8DASH8_Events.CheckedChanged, Phase_Current_Events.CheckedChanged,
        Neutral_Current_Events.CheckedChanged, Earth_Current_Events.CheckedChanged, Current_I6_Events.CheckedChanged, Current_I7_Events.CheckedChanged,
        Current_I8_Events.CheckedChanged, Current_I9_Events.CheckedChanged, Current_I10_Events.CheckedChanged, Current_I11_Events.CheckedChanged,
        Current_I12_Events.CheckedChanged, Current_I13_Events.CheckedChanged, Current_I14_Events.CheckedChanged, Enable_FTP_Push.CheckedChanged,
        IoT_Method.SelectedIndexChanged

        DisableOrEnableObjectsByTag(sender)
    End Sub

    ''' <summary>
    ''' The load group buttons. A three-phase group takes over the single-phase groups of its three
    ''' channels (unticked, switched off, names hidden) and offers its two-phase configuration;
    ''' unticked, it gives them back, each ticked again when its name holds text (set3PhaseLoads).
    ''' A group's name shows while the group is ticked, and a switched-off button cannot be ticked.
    ''' </summary>
    Private Sub Buttons_CheckedChanged(sender As Object, e As EventArgs) _
        Handles Enable_1Phase_Group_1.CheckedChanged, Enable_1Phase_Group_1.EnabledChanged, Enable_1Phase_Group_2.CheckedChanged,
        Enable_1Phase_Group_2.EnabledChanged, Enable_1Phase_Group_3.CheckedChanged, Enable_1Phase_Group_3.EnabledChanged,
        Enable_1Phase_Group_4.CheckedChanged, Enable_1Phase_Group_4.EnabledChanged, Enable_1Phase_Group_5.CheckedChanged,
        Enable_1Phase_Group_5.EnabledChanged, Enable_1Phase_Group_6.CheckedChanged, Enable_1Phase_Group_6.EnabledChanged,
        Enable_1Phase_Group_7.CheckedChanged, Enable_1Phase_Group_7.EnabledChanged, Enable_1Phase_Group_8.CheckedChanged,
        Enable_1Phase_Group_8.EnabledChanged, Enable_1Phase_Group_9.CheckedChanged, Enable_1Phase_Group_9.EnabledChanged,
        Enable_1Phase_Group_10.CheckedChanged, Enable_1Phase_Group_10.EnabledChanged, Enable_1Phase_Group_11.CheckedChanged,
        Enable_1Phase_Group_11.EnabledChanged, Enable_1Phase_Group_12.CheckedChanged, Enable_1Phase_Group_12.EnabledChanged,
        Enable_1Phase_Group_13.CheckedChanged, Enable_1Phase_Group_13.EnabledChanged, Enable_1Phase_Group_14.CheckedChanged,
        Enable_1Phase_Group_14.EnabledChanged, Enable_3Phase_Group_on_1_2_3.CheckedChanged, Enable_3Phase_Group_on_1_2_3.EnabledChanged,
        Enable_3Phase_Group_on_6_7_8.CheckedChanged, Enable_3Phase_Group_on_6_7_8.EnabledChanged, Enable_3Phase_Group_on_9_10_11.CheckedChanged,
        Enable_3Phase_Group_on_9_10_11.EnabledChanged, Enable_3Phase_Group_on_12_13_14.CheckedChanged, Enable_3Phase_Group_on_12_13_14.EnabledChanged,
        Enable_Circuit_1_2_Phase_Configuration.CheckedChanged, Enable_Circuit_1_2_Phase_Configuration.EnabledChanged, Enable_Circuit_2_2_Phase_Configuration.CheckedChanged,
        Enable_Circuit_2_2_Phase_Configuration.EnabledChanged, Enable_Circuit_3_2_Phase_Configuration.CheckedChanged, Enable_Circuit_3_2_Phase_Configuration.EnabledChanged,
        Enable_Circuit_4_2_Phase_Configuration.CheckedChanged, Enable_Circuit_4_2_Phase_Configuration.EnabledChanged

        Dim circuits() As CheckBox = {Enable_Circuit_1_2_Phase_Configuration, Enable_Circuit_2_2_Phase_Configuration, Enable_Circuit_3_2_Phase_Configuration, Enable_Circuit_4_2_Phase_Configuration}
        ' A button disabled with its whole window (a dialog open) keeps its tick.
        If sender.Checked AndAlso Not sender.Enabled AndAlso sender.Parent.Enabled Then
            ' Raises CheckedChanged again, which hides the name.
            sender.Checked = False
            Exit Sub
        End If
        Dim one As Integer = Array.IndexOf(enable_1PhGroups, sender)
        Dim three As Integer = Array.IndexOf(enable_3PhGroups, sender)
        If one >= 0 Then
            ' setLoadNames writes a single-phase name only while it is enabled.
            singlePhNames(one).Enabled = sender.Checked
            singlePhNames(one).Visible = sender.Checked
        ElseIf three >= 0 Then
            threePhNames(three).Visible = sender.Checked
            circuits(three).Enabled = sender.Checked
            ' The channels are the last three fields of the name, as set3PhaseLoads reads them.
            For Each channel As String In Split(sender.Name, "_").Skip(4)
                Dim i As Integer = CInt(channel) - 1
                If sender.Checked Then
                    enable_1PhGroups(i).Checked = False
                    enable_1PhGroups(i).Enabled = False
                Else
                    enable_1PhGroups(i).Enabled = True
                    enable_1PhGroups(i).Checked = singlePhNames(i).Text <> ""
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A single-phase group is ticked exactly when its name holds text (the Enable_1Phase_Group_1
    ''' rule); a three-phase group that is not ticked keeps its name hidden.
    ''' </summary>
    Private Sub loadName_TextChanged(sender As Object, e As EventArgs) _
        Handles Name_of_1Phase_Load_1.TextChanged, Name_of_1Phase_Load_2.TextChanged, Name_of_1Phase_Load_3.TextChanged, Name_of_1Phase_Load_4.TextChanged,
        Name_of_1Phase_Load_5.TextChanged, Name_of_1Phase_Load_6.TextChanged, Name_of_1Phase_Load_7.TextChanged, Name_of_1Phase_Load_8.TextChanged,
        Name_of_1Phase_Load_9.TextChanged, Name_of_1Phase_Load_10.TextChanged, Name_of_1Phase_Load_11.TextChanged, Name_of_1Phase_Load_12.TextChanged,
        Name_of_1Phase_Load_13.TextChanged, Name_of_1Phase_Load_14.TextChanged, Name_of_3Phase_Load_on_1_2_3.TextChanged, Name_of_3Phase_Load_on_6_7_8.TextChanged,
        Name_of_3Phase_Load_on_9_10_11.TextChanged, Name_of_3Phase_Load_on_12_13_14.TextChanged

        Dim one As Integer = Array.IndexOf(singlePhNames, sender)
        If one >= 0 Then
            enable_1PhGroups(one).Checked = singlePhNames(one).Text <> ""
        Else
            Dim three As Integer = Array.IndexOf(threePhNames, sender)
            If Not enable_3PhGroups(three).Checked Then threePhNames(three).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Each current keeps one voltage association (setAssociatedCurrents reads the first ticked):
    ''' ticking a box of its panel clears the others.
    ''' </summary>
    Private Sub association_CheckedChanged(sender As Object, e As EventArgs) _
        Handles I1L1.CheckedChanged, I1L2.CheckedChanged, I1L3.CheckedChanged, I1I1.CheckedChanged, I1I2.CheckedChanged, I1I3.CheckedChanged,
        I2L1.CheckedChanged, I2L2.CheckedChanged, I2L3.CheckedChanged, I2I1.CheckedChanged, I2I2.CheckedChanged, I2I3.CheckedChanged,
        I3L1.CheckedChanged, I3L2.CheckedChanged, I3L3.CheckedChanged, I3I1.CheckedChanged, I3I2.CheckedChanged, I3I3.CheckedChanged,
        I4L1.CheckedChanged, I4L2.CheckedChanged, I4L3.CheckedChanged, I4I1.CheckedChanged, I4I2.CheckedChanged, I4I3.CheckedChanged,
        I5L1.CheckedChanged, I5L2.CheckedChanged, I5L3.CheckedChanged, I5I1.CheckedChanged, I5I2.CheckedChanged, I5I3.CheckedChanged,
        I6L1.CheckedChanged, I6L2.CheckedChanged, I6L3.CheckedChanged, I6I1.CheckedChanged, I6I2.CheckedChanged, I6I3.CheckedChanged,
        I7L1.CheckedChanged, I7L2.CheckedChanged, I7L3.CheckedChanged, I7I1.CheckedChanged, I7I2.CheckedChanged, I7I3.CheckedChanged,
        I8L1.CheckedChanged, I8L2.CheckedChanged, I8L3.CheckedChanged, I8I1.CheckedChanged, I8I2.CheckedChanged, I8I3.CheckedChanged,
        I9L1.CheckedChanged, I9L2.CheckedChanged, I9L3.CheckedChanged, I9I1.CheckedChanged, I9I2.CheckedChanged, I9I3.CheckedChanged,
        I10L1.CheckedChanged, I10L2.CheckedChanged, I10L3.CheckedChanged, I10I1.CheckedChanged, I10I2.CheckedChanged, I10I3.CheckedChanged,
        I11L1.CheckedChanged, I11L2.CheckedChanged, I11L3.CheckedChanged, I11I1.CheckedChanged, I11I2.CheckedChanged, I11I3.CheckedChanged,
        I12L1.CheckedChanged, I12L2.CheckedChanged, I12L3.CheckedChanged, I12I1.CheckedChanged, I12I2.CheckedChanged, I12I3.CheckedChanged,
        I13L1.CheckedChanged, I13L2.CheckedChanged, I13L3.CheckedChanged, I13I1.CheckedChanged, I13I2.CheckedChanged, I13I3.CheckedChanged,
        I14L1.CheckedChanged, I14L2.CheckedChanged, I14L3.CheckedChanged, I14I1.CheckedChanged, I14I2.CheckedChanged, I14I3.CheckedChanged

        If Not sender.Checked Then Exit Sub
        For Each box As CheckBox In sender.Parent.Controls
            If box IsNot sender Then box.Checked = False
        Next
    End Sub

    ''' <summary>
    ''' While the device takes its serial number as its ID, the ID is not edited here.
    ''' </summary>
    Private Sub Set_Device_ID_As_Serial_CheckedChanged(sender As Object, e As EventArgs) Handles Set_Device_ID_As_Serial.CheckedChanged
        enable_disable_Obj(Not Set_Device_ID_As_Serial.Checked, NorreLor_ID, lbNorreLor_ID)
    End Sub

    ''' <summary>
    ''' A VAT2 model connects to the current inputs: its connections on I1-I2 and I3-I4 are offered
    ''' with a model chosen while dual voltage is on; with none they are cleared.
    ''' </summary>
    Private Sub Attenuator_Model_DualVoltageMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Attenuator_Model_DualVoltageMode.SelectedIndexChanged
        Dim vat2 As Boolean = Attenuator_Model_DualVoltageMode.SelectedIndex > 0
        If Not vat2 Then check_unchecked_Obj(False, chkVAT2a, chkVAT2b)
        enable_disable_Obj(vat2 AndAlso Dual_Voltage_Mode.Checked, chkVAT2a, chkVAT2b)
    End Sub

    ''' <summary>
    ''' Each VAT2 side goes to one pair of inputs: side a to AN1-AN2 (chkATT2a) or I1-I2 (chkVAT2a),
    ''' side b to AN3-AN4 (chkATT2b) or I3-I4 (chkVAT2b). Ticking one clears the other of its side.
    ''' </summary>
    Private Sub vat2Side_CheckedChanged(sender As Object, e As EventArgs) _
        Handles chkATT2a.CheckedChanged, chkATT2b.CheckedChanged, chkVAT2a.CheckedChanged, chkVAT2b.CheckedChanged

        If Not sender.Checked Then Exit Sub
        Select Case sender.name
            Case "chkATT2a"
                chkVAT2a.Checked = False
            Case "chkVAT2a"
                chkATT2a.Checked = False
            Case "chkATT2b"
                chkVAT2b.Checked = False
            Case "chkVAT2b"
                chkATT2b.Checked = False
        End Select
    End Sub

    ''' <summary>
    ''' The dual-voltage ranges are those of the current inputs the second voltage uses, as the
    ''' Dual_Voltage_Mode case copies them: DV1Range is I1's range, DV2Range I4's.
    ''' </summary>
    Private Sub DVRange_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DV1Range.SelectedIndexChanged, DV2Range.SelectedIndexChanged
        If Not Dual_Voltage_Mode.Checked Then Exit Sub
        Select Case sender.name
            Case "DV1Range"
                Current_I1_Range.SelectedIndex = DV1Range.SelectedIndex
            Case "DV2Range"
                Current_I4_Range.SelectedIndex = DV2Range.SelectedIndex
        End Select
    End Sub

    ''' <summary>
    ''' One-phase cabling (index 2) measures voltage 2 on L1 alone: the L2 and L3 events, thresholds
    ''' and relay options are hidden, and their events cleared so they cannot trigger unseen.
    ''' </summary>
    Private Sub Voltage_2_Cabling_Configuration_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Voltage_2_Cabling_Configuration.SelectedIndexChanged
        Dim threePhase As Boolean = Voltage_2_Cabling_Configuration.SelectedIndex <> 2
        visible_invisible_Obj(threePhase, Voltage_2_L2_Dip_Events, Voltage_2_L2_Swell_Events, Voltage_2_L3_Dip_Events, Voltage_2_L3_Swell_Events,
                              Label60, Label61, Label62, Label63, Label64, Label65,
                              Voltage_2_L2_Dip_Thresholds_In_Percent_of_Voltage_2_Nominal, Voltage_2_L2_Swell_Thresholds_In_Percent_of_Voltage_2_Nominal, Voltage_2_L2_Hysteresis_Thresholds_In_Percent_of_Voltage_2_Nominal,
                              Voltage_2_L3_Dip_Thresholds_In_Percent_of_Voltage_2_Nominal, Voltage_2_L3_Swell_Thresholds_In_Percent_of_Voltage_2_Nominal, Voltage_2_L3_Hysteresis_Thresholds_In_Percent_of_Voltage_2_Nominal)
        ' The relay options show only with dual voltage, as the Dual_Voltage_Mode case sets them.
        visible_invisible_Obj(threePhase AndAlso Dual_Voltage_Mode.Checked, Trigger_Relay_On_Voltage_2_L2_Dip, Trigger_Relay_On_Voltage_2_L2_Swell, Trigger_Relay_On_Voltage_2_L3_Dip, Trigger_Relay_On_Voltage_2_L3_Swell,
                              lbTrigger_Relay_On_Voltage_2_L2_Dip, lbTrigger_Relay_On_Voltage_2_L2_Swell, lbTrigger_Relay_On_Voltage_2_L3_Dip, lbTrigger_Relay_On_Voltage_2_L3_Swell)
        If Not threePhase Then check_unchecked_Obj(False, Voltage_2_L2_Dip_Events, Voltage_2_L2_Swell_Events, Voltage_2_L3_Dip_Events, Voltage_2_L3_Swell_Events)
    End Sub

    ''' <summary>
    ''' In dual voltage a source's load carries the source's label as its name.
    ''' </summary>
    Private Sub dualVoltageLabel(ByVal source As TextBox, ByVal loadName As TextBox)
        loadName.Text = source.Text
    End Sub

    Private Sub sourceLabel_TextChanged(sender As Object, e As EventArgs) Handles Voltage_Mains_Label.TextChanged, Voltage_2_Label.TextChanged
        If Not Dual_Voltage_Mode.Checked Then Exit Sub
        Select Case sender.name
            Case "Voltage_Mains_Label"
                dualVoltageLabel(Voltage_Mains_Label, Name_of_3Phase_Load_on_6_7_8)
            Case "Voltage_2_Label"
                dualVoltageLabel(Voltage_2_Label, Name_of_3Phase_Load_on_9_10_11)
        End Select
    End Sub

    ''' <summary>
    ''' With dual voltage the first circuit (I1 to I3) is switched off: its three-phase group, which
    ''' takes its two-phase configuration with it, and its single-phase groups are unticked.
    ''' </summary>
    Private Sub disableFirstCircuit()
        Enable_3Phase_Group_on_1_2_3.Checked = False
        check_unchecked_Obj(False, Enable_1Phase_Group_1, Enable_1Phase_Group_2, Enable_1Phase_Group_3)
    End Sub

    'PowerConfig holds the power configuration in use, which setAssociatedCurrents reads: the two stay equal.
    Private Sub Power_Configuration_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Power_Configuration.SelectedIndexChanged
        PowerConfig.Text = CStr(Power_Configuration.SelectedItem)
    End Sub

    Private Sub PowerConfig_TextChanged(sender As Object, e As EventArgs) Handles PowerConfig.TextChanged
        Dim i As Integer = Power_Configuration.Items.IndexOf(PowerConfig.Text)
        If i >= 0 Then Power_Configuration.SelectedIndex = i
    End Sub

    ''' <summary>
    ''' On a user change the flicker lamp follows the mains frequency where it offers that frequency
    ''' (50Hz, 60Hz); a setup being opened keeps its own lamp.
    ''' </summary>
    Private Sub Nominal_Frequency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Nominal_Frequency.SelectedIndexChanged
        Dim lamp As Integer = Flicker_Lamp_Voltage.Items.IndexOf(Nominal_Frequency.Text)
        If Not openSetup AndAlso lamp >= 0 Then Flicker_Lamp_Voltage.SelectedIndex = lamp
    End Sub

    ''' <summary>
    ''' The web server's admin authorisation guards its command page: offered only with the page,
    ''' its user name and password only while both are ticked.
    ''' </summary>
    Private Sub checkAdminWebObjs()
        enable_disable_Obj(Web_Server_Command_Page.Checked, Require_HTTP_Admin_Authorization)
        enable_disable_Obj(Web_Server_Command_Page.Checked AndAlso Require_HTTP_Admin_Authorization.Checked, HTTP_Admin_User_Name, HTTP_Admin_Password, lbHTTP_Admin_User_Name, lbHTTP_Admin_Password)
    End Sub

    ''' <summary>
    ''' Polling uses the SNMP port and the V1/V2 community, as V1 and V2c traps do; traps use their
    ''' server and version; V3 traps use the V3 user and security level, whose auth levels use the
    ''' auth password and authPriv also the priv password.
    ''' </summary>
    Private Sub checkSNMPObjs()
        Dim v3 As Boolean = SNMPD_Traps.Checked AndAlso SNMP_Trap_Version.Text = "V3"
        enable_disable_Obj(SNMPD_Polling.Checked, SNMP_Port, lbSNMP_Port)
        enable_disable_Obj(SNMPD_Polling.Checked OrElse (SNMPD_Traps.Checked AndAlso Not v3), SNMP_V1_V2_Community_Name, lbSNMP_V1_V2_Community_Name)
        enable_disable_Obj(SNMPD_Traps.Checked, SNMP_Trap_Server, lbSNMP_Trap_Server, SNMP_Trap_Version, lbSNMP_Trap_Version)
        enable_disable_Obj(v3, SNMP_V3_User_Name, lbSNMP_V3_User_Name, SNMP_V3_Security_Level, lbSNMP_V3_Security_Level)
        enable_disable_Obj(v3 AndAlso SNMP_V3_Security_Level.Text.StartsWith("auth"), SNMP_V3_Auth_Password, lbSNMP_V3_Auth_Password)
        enable_disable_Obj(v3 AndAlso SNMP_V3_Security_Level.Text = "authPriv", SNMP_V3_Priv_Password, lbSNMP_V3_Priv_Password)
    End Sub

    ''' <summary>
    ''' Shows the IoT fields the method needs: none for 0 (OFF); server and port for 1 (MQTT,
    ''' QubeScan), 2 (HTTP, Datalake) and 3 (IoT relay); the endpoint and authentication for 2; the
    ''' GE IoT relay option for the MQTT kinds 1 and 3; the DIG1 states for 3 alone. A hidden option
    ''' is cleared.
    ''' </summary>
    Private Sub showIOTTags(ByVal method As Integer)
        visible_invisible_Obj(method > 0, IoT_Server, lbIoT_Server, IoT_Port, lbIoT_Port)
        visible_invisible_Obj(method = HTTP, IOT_Endpoint, lbIOT_Endpoint, IoT_Authentication_Method, lbIoT_Authentication_Method, IoT_Authentication_Address, lbIoT_Authentication_Address)
        visible_invisible_Obj(method = MQTT OrElse method = 3, Enable_GE_IOT_Relay)
        visible_invisible_Obj(method = 3, chkIOT)
        If method <> MQTT AndAlso method <> 3 Then Enable_GE_IOT_Relay.Checked = False
        If method <> 3 Then chkIOT.Checked = False
    End Sub

End Class
