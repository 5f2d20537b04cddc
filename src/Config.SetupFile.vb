Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the lines of a setup file to the form. Every "Section/Key" of the file goes into
    ''' setupTags first (setAssociatedCurrents reads the file's own dual voltage and power
    ''' configuration), then each key goes to its helper or to GetValue, in the file's order. An
    ''' opened file (isOpen) gets the time zone region from its zone where it names none, ends the
    ''' opening state that SetCurrentCalibration began, and has its up-downs and dependent fields
    ''' brought in step, so a file given at the start shows as File > Open shows it.
    ''' </summary>
    Private Sub ReadSetup(ByVal lines As ArrayList, ByVal isOpen As Boolean)
        Dim section As String = ""
        Dim entries As New List(Of String())
        Dim digitalCount As Integer = 0
        Dim dLow, dHigh As Boolean

        setupTags.Clear()
        For Each item As Object In lines
            Dim line As String = Trim(item)
            If line = "" OrElse IsCommented(line) Then
                Continue For
            ElseIf IsBracket(line) Then
                section = GetSectionName(line)
            ElseIf line.Contains("=") Then
                Dim entry() As String = {section, GetKeyName(line), line.Substring(line.IndexOf("=") + 1).Trim()}
                setupTags(section & "/" & entry(1)) = entry(2)
                entries.Add(entry)
            End If
        Next

        For Each entry As String() In entries
            Dim key As String = entry(1)
            Dim value As String = entry(2)
            Try
                If key.EndsWith("_associated_to_Voltage") Then
                    setAssociatedCurrents(True, key, value)
                ElseIf key.StartsWith("Enable_3Phase_Group_on_") Then
                    set3PhaseLoads(key, value)
                ElseIf key = "Enable_DIG1_Low_Event" OrElse key = "Enable_DIG1_High_Event" Then
                    digitalCount += 1
                    setDigitalEvents(digitalCount, key, value, dLow, dHigh)
                    GetValue(entry(0), key, value)
                ElseIf key = "Time_Zone_Region" Then
                    changeTimeZone(True, value)
                Else
                    GetValue(entry(0), key, value)
                End If
            Catch ex As Exception
                ' A line the form cannot take (an association read before the keys it needs) is
                ' left out; the other lines still apply.
            End Try
        Next

        ' A file opened at the start gets the region as File > Open picks it.
        If isOpen AndAlso Time_Zone_Region.SelectedIndex = -1 Then setTimeZone(Time_Zone.Text, Offset_From_UTC_In_Hours.SelectedIndex)
        If isOpen Then
            openSetup = False
            setNumericBoxesType(cboFirm.SelectedIndex)
            SetObjVisibilityAfterSetup()
        End If
    End Sub

    ''' <summary>
    ''' The "Key=Value" line of a template key, from the form: the key's helper or its control gives
    ''' the value, shown items go back to the file's codes and decimal numbers are written with ".".
    ''' </summary>
    Private Function SetValue(ByVal section As String, ByVal key As String) As String
        Dim value As String = ""
        Dim keyIdx As Integer = Array.FindIndex(Me.numericTextBox, Function(x) x.Name = key)

        If key.EndsWith("_associated_to_Voltage") Then
            setAssociatedCurrents(False, key, value)
        ElseIf key.StartsWith("Name_of_") Then
            value = setLoadNames(key)
        ElseIf key = "Enable_DIG1_Low_Event" OrElse key = "Enable_DIG1_High_Event" Then
            ' The reverse of setDigitalEvents: normal state index 1 is the low event, 0 the high.
            value = If(Enable_DIG1_Events.Checked AndAlso (DIG1_Normal_State.SelectedIndex = 1) = (key = "Enable_DIG1_Low_Event"), "ON", "OFF")
        ElseIf key = "Time_Zone_Region" Then
            ' With no region picked the value stays empty.
            If Time_Zone_Region.SelectedIndex <> -1 Then changeTimeZone(False, value)
        ElseIf keyIdx >= 0 Then
            value = changeDecimalPoint(numericTextBox(keyIdx).myBox.Text, "."c)
        Else
            Dim name As String = key.Replace("-", "DASH")
            For Each page As String In getTabpages(section)
                If page = "" Then Exit For
                For Each ctrl As Control In ConfigTab.TabPages(page).Controls.Find(section & "_" & name, True).Concat(ConfigTab.TabPages(page).Controls.Find(name, True))
                    If Get_Set_Value(section, key, ctrl, value, False) Then Return key & "=" & fileCode(key, value)
                Next
            Next
        End If
        Return key & "=" & value
    End Function

    ''' <summary>
    ''' The file's code of an item shown for a key that GetValue translates (the reverse of its
    ''' dictionary; where two codes show the same item, the plainer one). Other values are kept.
    ''' </summary>
    Private Function fileCode(ByVal key As String, ByVal shown As String) As String
        Dim code As String = ""
        Dim codes As New Dictionary(Of String, String) From {
            {"m/s2", "METERS_PER_SECOND_SQUARED"},
            {"Fixed Sampling (No Mains)", "NO_MAINS"},
            {"Flexible", "ROGOWSKI_CT"},
            {"60Hz", "120"},
            {"50Hz", "230"},
            {"Volts", "Volts_and_THD"},
            {"% fundamental", "Percent_of_Fundamental_and_THD"},
            {"TDD", "Current_Distortion_TDD"},
            {"THDi", "Current_Distortion_THDi"},
            {"Low Voltage, interconnected", "EN50160_Low_Voltage_Sync"},
            {"Low Voltage, non interconnected", "EN50160_Low_Voltage_NoSync"},
            {"Med Voltage, interconnected", "EN50160_Med_Voltage_Sync"},
            {"Med Voltage, non interconnected", "EN50160_Med_Voltage_NoSync"},
            {"NO", "Normally_Open"},
            {"NC", "Normally_Closed"},
            {"AUTO", "UPS"},
            {"L1 (17)", "L1"},
            {"L2 (18)", "L2"},
            {"L3 (19)", "L3"},
            {"N (20)", "N"},
            {"I1 (1,2)", "I1"},
            {"I2 (3,4)", "I2"},
            {"I3 (5,6)", "I3"},
            {"I4 (7,8)", "I4"},
            {"I5 (9,10)", "I5"},
            {"I6 (11,12)", "I6"},
            {"I7 (13,14)", "I7"},
            {"I8 (15,16)", "I8"},
            {"I9 (23,24)", "I9"},
            {"I10 (25,26)", "I10"},
            {"I11 (27,28)", "I11"},
            {"I12 (29,30)", "I12"},
            {"I13 (31,32)", "I13"},
            {"I14 (33,34)", "I14"},
            {"FRYZE", "BUDEANU"},
            {"None", "VAT1-600"},
            {"VAT2-600 (connects to I1-I2-I3-I4)", "VAT2-600"},
            {"VAT2-020 (connects to I1-I2-I3-I4)", "VAT2-020"},
            {" ", "1/4"},
            {"2", "1/2"},
            {"3", "3/4"},
            {"QubeScan", "MQTT"},
            {"CydaTra Datalake", "HTTP"},
            {"10 minute Class A trend", "ON"},
            {"1 minute Power Quality trend", "1_Minute_Trend"}
        }

        ' The keys are those GetValue translates.
        If (key.Contains("Acceleration_Display") OrElse key = "Power_Configuration" OrElse key.Contains("Transformer_Type") OrElse key.Contains("Flicker_Lamp") OrElse key = "Voltage_Harmonics_Unit" OrElse key = "Current_Harmonics_Distortion" OrElse key = "Report_Template" OrElse key.Contains("Normal_State") OrElse key.Contains("_Input_Connected_To") OrElse key = "PM_AUX_Output_Cntl" OrElse key = "VAR_Calculations" OrElse key = "Attenuator_Model_DualVoltageMode" OrElse key.Contains("_Pre_Trigger_") OrElse key = "IoT_Method" OrElse key.Contains("Enable_IEC_61000")) AndAlso codes.TryGetValue(shown, code) Then
            Return code
        End If
        Return shown
    End Function

    ''' <summary>
    ''' True when ctrl is the key's control: its name is the key ("-" spelt DASH) or
    ''' Section_Key. The value then goes to the control (isRead) or comes from it: text boxes their
    ''' text, check boxes and radio buttons ON or OFF, combo boxes the shown item, numeric up-downs
    ''' the number, relay panels the relays ticked ("1,3", OFF for none; a relay check box's name
    ''' ends in its relay's digit).
    ''' </summary>
    Private Function Get_Set_Value(ByVal section As String, ByVal key As String, ByVal ctrl As Object, ByRef value As String, ByVal isRead As Boolean) As Boolean
        Dim name As String = key.Replace("-", "DASH")
        If ctrl.Name <> name AndAlso ctrl.Name <> section & "_" & name Then Return False

        If TypeOf ctrl Is Panel Then
            Dim relays As New List(Of String)
            For Each box As Control In ctrl.Controls
                If TypeOf box Is CheckBox Then
                    Dim relay As String = box.Name.Substring(box.Name.Length - 1)
                    If isRead Then CType(box, CheckBox).Checked = value.Contains(relay)
                    If CType(box, CheckBox).Checked Then relays.Add(relay)
                End If
            Next
            If Not isRead Then value = If(relays.Count = 0, "OFF", String.Join(",", relays))
        ElseIf TypeOf ctrl Is CheckBox OrElse TypeOf ctrl Is RadioButton Then
            If isRead Then ctrl.Checked = (value = "ON") Else value = If(ctrl.Checked, "ON", "OFF")
        ElseIf TypeOf ctrl Is ComboBox Then
            If isRead AndAlso ctrl.Items.Contains(value) Then
                ctrl.SelectedItem = value
            ElseIf isRead Then
                ctrl.Text = value
            Else
                value = ctrl.Text
            End If
        ElseIf TypeOf ctrl Is NumericUpDown Then
            If isRead Then
                ctrl.Value = Math.Min(ctrl.Maximum, Math.Max(ctrl.Minimum, CDec(value)))
            Else
                value = CDec(ctrl.Value).ToString(Globalization.CultureInfo.InvariantCulture)
            End If
        ElseIf TypeOf ctrl Is TextBox Then
            If isRead Then
                ctrl.Text = value
            Else
                value = ctrl.Text
                If IsNumeric(value) Then value = value.Replace(decpoint, "."c)
            End If
        Else
            Return False
        End If
        Return True
    End Function

    Private Function GetSectionName(ByVal line As String) As String
        Return line.Trim().Trim("[]".ToCharArray()).Trim()
    End Function

    Private Function GetKeyName(ByVal line As String) As String
        Return line.Split("="c)(0).Trim()
    End Function

    Private Function IsBracket(ByVal line As String) As Boolean
        Return line.Trim().StartsWith("[")
    End Function

    Private Function IsCommented(ByVal line As String) As Boolean
        Return line.Trim().StartsWith(";")
    End Function

    ''' <summary>
    ''' A template-only comment (";;"), which a save leaves out.
    ''' </summary>
    Private Function IsDCommented(ByVal line As String) As Boolean
        Return line.Trim().StartsWith(";;")
    End Function

    Private Function HasSection(ByVal filename As String, ByVal section As String) As Boolean
        For Each line As String In IO.File.ReadAllLines(filename)
            If IsBracket(line) AndAlso GetSectionName(line) = section Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' The lines of an embedded template, as the resource holds them (WriteSetup drops the
    ''' template-only comments and counts them). keepComments is not read. A template the program
    ''' does not carry is an error that names it.
    ''' </summary>
    Private Function LoadResourceFile(ByVal name As String, ByVal keepComments As Boolean) As ArrayList
        Dim lines As New ArrayList
        Dim stream As IO.Stream = GetType(Config).Assembly.GetManifestResourceStream(name)
        If stream Is Nothing Then Throw New IO.FileNotFoundException("No setup template " & name & " for this firmware")
        Using reader As New IO.StreamReader(stream)
            Do While reader.Peek() >= 0
                lines.Add(reader.ReadLine())
            Loop
        End Using
        Return lines
    End Function

    ''' <summary>
    ''' After File > Open: GetValue writes a numeric box's value as its text, and an up-down among
    ''' them keeps its former number until that text is taken in; here each takes it, within its
    ''' range. Every firmware a file can select takes the same numbers, so firmware is not read.
    ''' </summary>
    Private Sub setNumericBoxesType(ByVal firmware As Integer)
        For Each limit As Limits In numericTextBox
            If TypeOf limit.myBox Is NumericUpDown AndAlso IsNumeric(limit.myBox.Text) Then
                limit.myBox.Value = Math.Min(limit.myBox.Maximum, Math.Max(limit.myBox.Minimum, CDec(limit.myBox.Text)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts each dependent field back in step with the option that governs it, once values are read
    ''' or set to their defaults: GetValue enables every control it sets, and an option whose value
    ''' does not change raises no event. The loads show as the file set them (a single-phase load
    ''' ticked exactly when its name holds text). Options whose cases change other settings (dual
    ''' voltage and power, attenuators, the model) are left to their own events.
    ''' </summary>
    Private Sub SetObjVisibilityAfterSetup()
        Dim currentEvents() As Control = {Phase_Current_Events, Neutral_Current_Events, Earth_Current_Events, Current_I6_Events, Current_I7_Events, Current_I8_Events,
            Current_I9_Events, Current_I10_Events, Current_I11_Events, Current_I12_Events, Current_I13_Events, Current_I14_Events}
        Dim options As New List(Of Control) From {Require_HTTP_Authorization, Require_HTTP_Admin_Authorization, Web_Server_Command_Page, chkCalibration1, Enable_Data_Backup,
            Enable_DIG1_Events, Enable_NTP, Enable_SNTP, SNMPD_Polling, Mains_Signaling_Events, Enable_Event_Summary_Email, Enable_Modbus, Enable_NTP_Server, SynchrophasorMode,
            Enable_C37_Datastream, Enable_Data_Transfer_to_Database_Server, Enable_BACnet, Enable_DNP3, Record_Current_TDD, Enable_Display_Passcode, Enable_AN8DASHi_Module,
            rdNorreLorVFD, Enable_FTP_Push, IoT_Method, Enable_1Phase_Group_1}
        For n As Integer = 1 To 8
            options.Add(Controls.Find("Enable_AN8DASH" & n & "_Recording", True)(0))
            options.Add(Controls.Find("Enable_AN8DASH" & n & "_Events", True)(0))
        Next
        ' The dual-voltage page and its labels follow its option; its case, which also moves other
        ' settings, runs only when the option changes.
        For Each ctrl As Control In pgeDStream.Controls
            If Not ctrl.Name.Contains("Dual_Voltage_Mode") Then ctrl.Enabled = Dual_Voltage_Mode.Checked
        Next
        visible_invisible_Obj(Dual_Voltage_Mode.Checked, pnDualPower1, lbSource1, lbSource2, lbDual, lbHarmonicDualWarning, Trigger_Relay_On_Voltage_2_L1_Dip, Trigger_Relay_On_Voltage_2_L1_Swell,
            Trigger_Relay_On_Voltage_2_L2_Dip, Trigger_Relay_On_Voltage_2_L2_Swell, Trigger_Relay_On_Voltage_2_L3_Dip, Trigger_Relay_On_Voltage_2_L3_Swell, lbTrigger_Relay_On_Voltage_2_L1_Dip,
            lbTrigger_Relay_On_Voltage_2_L1_Swell, lbTrigger_Relay_On_Voltage_2_L2_Dip, lbTrigger_Relay_On_Voltage_2_L2_Swell, lbTrigger_Relay_On_Voltage_2_L3_Dip, lbTrigger_Relay_On_Voltage_2_L3_Swell)
        ' Each three-phase group holds or gives back its channels before the single-phase rule.
        For Each group As CheckBox In enable_3PhGroups
            Buttons_CheckedChanged(group, EventArgs.Empty)
        Next
        For Each opt As Control In options.Concat(currentEvents)
            DisableOrEnableObjectsByTag(opt)
        Next
        For Each trigger As Control In currentEvents.Concat({Enable_DIG1_Events, AN1_E_Dip_Events, AN1_E_Swell_Events, AN2_E_Dip_Events, AN2_E_Swell_Events, AN3_E_Dip_Events,
            AN3_E_Swell_Events, AN4_E_Dip_Events, AN4_E_Swell_Events, AN1_AN2_Dip_Events, AN1_AN2_Swell_Events, AN3_AN4_Dip_Events, AN3_AN4_Swell_Events, Major_Dip_Threshold_Settings,
            Frequency_Events, HF_Impulse_Recording, Phase_To_Neutral_Events, Waveshape_Change_Events, Voltage_2_L1_Dip_Events, Voltage_2_L1_Swell_Events,
            Voltage_2_L2_Dip_Events, Voltage_2_L2_Swell_Events, Voltage_2_L3_Dip_Events, Voltage_2_L3_Swell_Events})
            checkRelays(trigger, EventArgs.Empty)
        Next
        For Each parameter As ComboBox In {RM8_P1_R01_Parameter, RM8_P1_R02_Parameter, RM8_P1_R03_Parameter, RM8_P1_R04_Parameter, RM8_P1_R05_Parameter, RM8_P1_R06_Parameter, RM8_P1_R07_Parameter, RM8_P1_R08_Parameter}
            relayModuleParameter(parameter, EventArgs.Empty)
        Next
        For Each type As ComboBox In transformerTypes
            Current_Transformer_Type_SelectedIndexChanged(type, EventArgs.Empty)
        Next
        Set_Device_ID_As_Serial_CheckedChanged(Set_Device_ID_As_Serial, EventArgs.Empty)
        AN1_and_AN2_Measurement_Mode_SelectedIndexChanged(AN1_and_AN2_Measurement_Mode, EventArgs.Empty)
        Waveform_Snapshot_Interval_In_Hours_SelectedIndexChanged(Waveform_Snapshot_Interval_In_Hours, EventArgs.Empty)
        Email_Commands_CheckedChanged(Email_Commands, EventArgs.Empty)
        chkRequire_FTP_Security_CheckedChanged(chkRequire_FTP_Security, EventArgs.Empty)
        driveScan(DS_Comm, EventArgs.Empty)
        checkSNMPObjs()
    End Sub

    ''' <summary>
    ''' Picks the time zone region that reading did not: the region of the zone where Time_Zone
    ''' lists it, otherwise the region of the UTC offset. Time_Zone, Offset_From_UTC_In_Hours and
    ''' Time_Zone_Region list the regions in the same order.
    ''' </summary>
    Private Sub setTimeZone(ByVal zone As String, ByVal offsetIndex As Integer)
        Dim index As Integer = Time_Zone.Items.IndexOf(zone)
        If index = -1 Then index = offsetIndex
        If index >= 0 AndAlso index < Time_Zone_Region.Items.Count Then Time_Zone_Region.SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Resets the energy settings. The V and VR models measure voltages only, so they record no
    ''' energy; SaveFile forces these values for them before writing (isSave), the page's defaults
    ''' button for any model, with the same values.
    ''' </summary>
    Private Sub DefEnergy(ByVal isV As Boolean, ByVal isVR As Boolean, ByVal isSave As Boolean)
        'Begin Energy Def Values
        Record_Energy_Metering.Checked = Not (isV OrElse isVR)
        Energy_Metering_Interval_in_Minutes.Text = "15"
        VAR_Calculations.SelectedIndex = 0
        Peak_Demand_Interval_In_Minutes.Text = "15"
        chkKYZ.Checked = False
        KYZ_Relay_in_Wh_per_Pulse.Text = "1"
        KYZ_Relay_Wh_Channel_Select.Value = 1
        Enable_Power_Quality_Data_In_Energy_PQDIF.Checked = False
        'End Energy Def Values
    End Sub

    ''' <summary>
    ''' The sections of the setup files with the pages that hold their keys' controls (setupSect
    ''' for NorreLor 3 setups, setupPMUSect for synchrophasor parameter files), and the file codes
    ''' of the time zone regions in the order of Time_Zone_Region's items.
    ''' </summary>
    Private Sub setSetupSections()
        setupSect = {New Sections("NorreLor_Information", "pgeGenInfo", "pgeTime", "pgeACV"),
            New Sections("Current_Channels", "pgeACC", "pgeAdC"),
            New Sections("Analog_Digital_Inputs", "pgeAuxIn"),
            New Sections("AN8_Module", "pgeAN8"),
            New Sections("Loads", "pgePowers"),
            New Sections("Energy", "pgePower"),
            New Sections("Events_And_Snapshots", "pgeEvent"),
            New Sections("Voltage_Events", "pgeTrigVolt"),
            New Sections("Current_Events", "pgeTrigCur", "pgeAddTrigCur"),
            New Sections("Analog_Digital_Events", "pgeTrigAux"),
            New Sections("AN8_Events", "pgeAN8Trig"),
            New Sections("Environmental_Probes", "pgeEnv1"),
            New Sections("Relays", "pgeRelay"),
            New Sections("Trends", "pgeTrend"),
            New Sections("Dual_Voltage_Measurement", "pgeDStream"),
            New Sections("Harmonics", "pgeHarm"),
            New Sections("Mains_Signaling", "pgeMains"),
            New Sections("Communications", "pgeComm"),
            New Sections("Email", "pgeEmailS", "pgeEmailIn", "pgeEmailOut"),
            New Sections("Modbus_SNMP_DNP3", "pgeModSnmp"),
            New Sections("Security", "pgeSecurity"),
            New Sections("IoT", "pgeIOT"),
            New Sections("Report_Generator", "pgeReportGen"),
            New Sections("VFD", "pgeVFD")}
        setupPMUSect = {New Sections("NorreLor_Information", "pgeGenInfo", "pgeTime"),
            New Sections("Synchrophasor", "pgeGenInfo"),
            New Sections("Communications", "pgeComm"),
            New Sections("Channel_Filters", "pgeChFilter"),
            New Sections("Analog_Channel_Setup", "pgeAuxIn")}
        TimezonesSubList = New ArrayList From {"America/Los_Angeles", "America/Denver", "America/Chicago", "America/New_York", "America/Halifax", "Europe/London",
            "Europe/Paris", "Europe/Athens", "Asia/Kolkata", "Asia/Shanghai", "Asia/Tokyo", "Australia/Sydney"}
    End Sub

End Class
