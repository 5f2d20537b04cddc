Partial Class Config
    Inherits System.Windows.Forms.Form

    Friend WithEvents ConfigTab As System.Windows.Forms.TabControl
    Friend WithEvents pgeGenInfo As System.Windows.Forms.TabPage
    Friend WithEvents Time_Zone As System.Windows.Forms.ComboBox
    Friend WithEvents NorreLor_Primary_Language As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox115 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents lbNorreLor_Primary_Language As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Offset_From_UTC_In_Hours As System.Windows.Forms.ComboBox
    Friend WithEvents NorreLor_Information_NorreLor_Secondary_Language As System.Windows.Forms.ComboBox
    Friend WithEvents lbNorreLor_Secondary_Language As System.Windows.Forms.Label
    Friend WithEvents CSV_Separator As System.Windows.Forms.ComboBox
    Friend WithEvents Time_Separator As System.Windows.Forms.ComboBox
    Friend WithEvents Date_Separator As System.Windows.Forms.ComboBox
    Friend WithEvents Decimal_Separator As System.Windows.Forms.ComboBox
    Friend WithEvents Note_2 As System.Windows.Forms.TextBox
    Friend WithEvents Note_1 As System.Windows.Forms.TextBox
    Friend WithEvents Location_Name As System.Windows.Forms.TextBox
    Friend WithEvents NorreLor_ID As System.Windows.Forms.TextBox
    Friend WithEvents lbTime_Separator As System.Windows.Forms.Label
    Friend WithEvents lbCSV_Separator As System.Windows.Forms.Label
    Friend WithEvents lbDate_Separator As System.Windows.Forms.Label
    Friend WithEvents lbDecimal_Separator As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbUPS_Time_In_Minutes As System.Windows.Forms.Label
    Friend WithEvents lbOffset_From_UTC_In_Hours As System.Windows.Forms.Label
    Friend WithEvents lbTime_Zone As System.Windows.Forms.Label
    Friend WithEvents lbNote_2 As System.Windows.Forms.Label
    Friend WithEvents lbNote_1 As System.Windows.Forms.Label
    Friend WithEvents lbLocation_Name As System.Windows.Forms.Label
    Friend WithEvents pgeACV As System.Windows.Forms.TabPage
    Friend WithEvents Record_Flicker As System.Windows.Forms.CheckBox
    Friend WithEvents lbFlicker_Lamp_Voltage As System.Windows.Forms.Label
    Friend WithEvents lbRecord_Flicker As System.Windows.Forms.Label
    Friend WithEvents Flicker_Lamp_Voltage As System.Windows.Forms.ComboBox
    Friend WithEvents Rotation_Convention_on_Vectors_Screen As System.Windows.Forms.ComboBox
    Friend WithEvents lbRecord_Voltage_Unbalance As System.Windows.Forms.Label
    Friend WithEvents lbRotation_Convention_on_Vectors_Screen As System.Windows.Forms.Label
    Friend WithEvents Record_Voltage_Unbalance As System.Windows.Forms.CheckBox
    Friend WithEvents Nominal_Phase_To_Neutral_Voltage As System.Windows.Forms.TextBox
    Friend WithEvents Nominal_Phase_To_Phase_Voltage As System.Windows.Forms.TextBox
    Friend WithEvents Unbalance_Calculation_Method As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox16 As System.Windows.Forms.PictureBox
    Friend WithEvents lbRecord_10_Second_Frequency As System.Windows.Forms.Label
    Friend WithEvents PictureBox17 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents Record_10_Second_Frequency As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox15 As System.Windows.Forms.PictureBox
    Friend WithEvents btnDefACV As System.Windows.Forms.Button
    Friend WithEvents Power_Configuration As System.Windows.Forms.ComboBox
    Friend WithEvents Nominal_Frequency As System.Windows.Forms.ComboBox
    Friend WithEvents lbNominal_Frequency As System.Windows.Forms.Label
    Friend WithEvents lbUnbalance_Calculation_Method As System.Windows.Forms.Label
    Friend WithEvents Record_Phase_To_Neutral_Channels As System.Windows.Forms.ComboBox
    Friend WithEvents Record_Phase_To_Phase_Channels As System.Windows.Forms.ComboBox
    Friend WithEvents lbRecord_Phase_To_Neutral_Channels As System.Windows.Forms.Label
    Friend WithEvents lbRecord_Phase_To_Phase_Channels As System.Windows.Forms.Label
    Friend WithEvents lbPower_Configuration As System.Windows.Forms.Label
    Friend WithEvents lbNominal_Phase_To_Neutral_Voltage As System.Windows.Forms.Label
    Friend WithEvents AN1_AN2_Dip_Threshold_In_Volts As System.Windows.Forms.TextBox
    Friend WithEvents AN1_AN2_Event_Hysteresis_In_Volts As System.Windows.Forms.TextBox
    Friend WithEvents AN1_AN2_Swell_Threshold_In_Volts As System.Windows.Forms.TextBox
    Friend WithEvents AN1_E_Dip_Threshold_In_Volts As System.Windows.Forms.TextBox
    Friend WithEvents AN1_E_Event_Hysteresis_In_Volts As System.Windows.Forms.TextBox
    Friend WithEvents AN1_E_Swell_Threshold_In_Volts As System.Windows.Forms.TextBox
    Friend WithEvents AN2_E_Dip_Threshold_In_Volts As System.Windows.Forms.TextBox
    Friend WithEvents AN2_E_Event_Hysteresis_In_Volts As System.Windows.Forms.TextBox
    Friend WithEvents AN2_E_Swell_Threshold_In_Volts As System.Windows.Forms.TextBox
    Friend WithEvents AN3_and_AN4_Measurement_Mode As System.Windows.Forms.ComboBox
    Friend WithEvents AN4_E_Range As System.Windows.Forms.ComboBox
    Friend WithEvents AN8DASH1_Dip_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH1_Event_Hysteresis As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH1_Swell_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH2_Dip_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH2_Event_Hysteresis As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH2_Swell_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH3_Dip_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH3_Event_Hysteresis As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH3_Swell_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH4_Dip_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH4_Event_Hysteresis As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH4_Swell_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH5_Dip_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH5_Event_Hysteresis As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH5_Swell_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH6_Dip_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH6_Event_Hysteresis As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH6_Swell_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH7_Dip_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH7_Event_Hysteresis As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH7_Swell_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH8_Dip_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH8_Event_Hysteresis As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH8_Swell_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents Binary_File_Recording_Period_In_Minutes As System.Windows.Forms.TextBox
    Friend WithEvents Binary_File_Recording_Type As System.Windows.Forms.ComboBox
    Friend WithEvents C37_Reporting_Rate_In_Frames_Per_Second As System.Windows.Forms.TextBox
    Friend WithEvents Capture_End_Of_Event As System.Windows.Forms.CheckBox
    Friend WithEvents Current_I7_Events As System.Windows.Forms.CheckBox
    Friend WithEvents Current_I7_Inrush_Threshold_In_Amps As System.Windows.Forms.TextBox
    Friend WithEvents Current_I7_Level_Hysteresis_In_Amps As System.Windows.Forms.TextBox
    Friend WithEvents Current_I7_Level_Threshold_In_Amps As System.Windows.Forms.TextBox
    Friend WithEvents Current_I8_Events As System.Windows.Forms.CheckBox
    Friend WithEvents Current_I8_Inrush_Threshold_In_Amps As System.Windows.Forms.TextBox
    Friend WithEvents Current_I8_Level_Hysteresis_In_Amps As System.Windows.Forms.TextBox
    Friend WithEvents Current_I8_Level_Threshold_In_Amps As System.Windows.Forms.TextBox
    Friend WithEvents DIG1_Event_Hysteresis As System.Windows.Forms.TextBox
    Friend WithEvents DIG1_High_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents DIG1_Low_Threshold As System.Windows.Forms.TextBox
    Friend WithEvents DVRange As System.Windows.Forms.ComboBox
    Friend WithEvents DVRatio As System.Windows.Forms.TextBox
    Friend WithEvents Database_Server_IP_address As System.Windows.Forms.TextBox
    Friend WithEvents Device_ID_Code As System.Windows.Forms.TextBox
    Friend WithEvents Device_Port As System.Windows.Forms.TextBox
    Friend WithEvents Duration_Threshold_In_Percent_Of_Cycle As System.Windows.Forms.TextBox
    Friend WithEvents Enable_GE_IOT_Relay As System.Windows.Forms.CheckBox
    Friend WithEvents Enable_IEC_61000DASH4DASH30_PQDIF_Generation As System.Windows.Forms.ComboBox
    Friend WithEvents Enable_Probe_A_Mechanical_Shock_Events As System.Windows.Forms.CheckBox
    Friend WithEvents Enable_Probe_A_Seismic_Events As System.Windows.Forms.CheckBox
    Friend WithEvents Enable_RM8_Reclose As System.Windows.Forms.CheckBox
    Friend WithEvents Event_RMS_Recording_Definition As System.Windows.Forms.ComboBox
    Friend WithEvents Event_Summary_Email_BCC_1 As System.Windows.Forms.TextBox
    Friend WithEvents Event_Summary_Email_BCC_2 As System.Windows.Forms.TextBox
    Friend WithEvents Event_Summary_Email_BCC_3 As System.Windows.Forms.TextBox
    Friend WithEvents Event_Summary_Email_CC_1 As System.Windows.Forms.TextBox
    Friend WithEvents Event_Summary_Email_CC_2 As System.Windows.Forms.TextBox
    Friend WithEvents Event_Summary_Email_CC_3 As System.Windows.Forms.TextBox
    Friend WithEvents FTP_Password_1 As System.Windows.Forms.TextBox
    Friend WithEvents HF_Impulse_Configuration As System.Windows.Forms.ComboBox
    Friend WithEvents HF_Impulse_Threshold_in_Volts As System.Windows.Forms.TextBox
    Friend WithEvents HTTP_Admin_Password As System.Windows.Forms.TextBox
    Friend WithEvents HTTP_Admin_User_Name As System.Windows.Forms.TextBox
    Friend WithEvents HTTP_Password As System.Windows.Forms.TextBox
    Friend WithEvents HTTP_User_Name As System.Windows.Forms.TextBox
    Friend WithEvents HTTP_Web_Server_Command_Port As System.Windows.Forms.TextBox
    Friend WithEvents HTTP_Web_Server_Port As System.Windows.Forms.TextBox
    Friend WithEvents IP_Address As System.Windows.Forms.TextBox
    Friend WithEvents IP_Address_Method As System.Windows.Forms.ComboBox
    Friend WithEvents IP_DNS1 As System.Windows.Forms.TextBox
    Friend WithEvents IP_DNS2 As System.Windows.Forms.TextBox
    Friend WithEvents IP_Gateway As System.Windows.Forms.TextBox
    Friend WithEvents IP_Mask As System.Windows.Forms.TextBox
    Friend WithEvents Label320 As System.Windows.Forms.Label
    Friend WithEvents Label321 As System.Windows.Forms.Label
    Friend WithEvents Label322 As System.Windows.Forms.Label
    Friend WithEvents Label323 As System.Windows.Forms.Label
    Friend WithEvents Label325 As System.Windows.Forms.Label
    Friend WithEvents Label326 As System.Windows.Forms.Label
    Friend WithEvents Label328 As System.Windows.Forms.Label
    Friend WithEvents Label329 As System.Windows.Forms.Label
    Friend WithEvents Label332 As System.Windows.Forms.Label
    Friend WithEvents Label333 As System.Windows.Forms.Label
    Friend WithEvents Label335 As System.Windows.Forms.Label
    Friend WithEvents Label336 As System.Windows.Forms.Label
    Friend WithEvents Label339 As System.Windows.Forms.Label
    Friend WithEvents Label340 As System.Windows.Forms.Label
    Friend WithEvents Label344 As System.Windows.Forms.Label
    Friend WithEvents Label345 As System.Windows.Forms.Label
    Friend WithEvents Mains_Signaling_Channel As System.Windows.Forms.ComboBox
    Friend WithEvents Mains_Signaling_Events As System.Windows.Forms.CheckBox
    Friend WithEvents Mains_Signaling_Harmonic_In_Hz As System.Windows.Forms.TextBox
    Friend WithEvents Mains_Signaling_Recording_Period_In_Seconds As System.Windows.Forms.TextBox
    Friend WithEvents Mains_Signaling_Threshold_In_Volts As System.Windows.Forms.TextBox
    Friend WithEvents Max_AN3_AN4_of_Interest_in_RMS_volts As System.Windows.Forms.TextBox
    Friend WithEvents Max_AN3_E_of_Interest_in_RMS_volts As System.Windows.Forms.TextBox
    Friend WithEvents Max_AN4_E_of_Interest_in_RMS_volts As System.Windows.Forms.TextBox
    Friend WithEvents Min_AN3_AN4_of_Interest_in_RMS_volts As System.Windows.Forms.TextBox
    Friend WithEvents Min_AN3_E_of_Interest_in_RMS_volts As System.Windows.Forms.TextBox
    Friend WithEvents Min_AN4_E_of_Interest_in_RMS_volts As System.Windows.Forms.TextBox
    Friend WithEvents NTP_Update_Interval_In_Hours As System.Windows.Forms.TextBox
    Friend WithEvents PMU_Channel_Configuration As System.Windows.Forms.ComboBox
    Friend WithEvents Phase_To_Neutral_RVC_Events As System.Windows.Forms.ComboBox
    Friend WithEvents Phase_To_Neutral_RVC_Hysteresis_In_Percent As System.Windows.Forms.TextBox
    Friend WithEvents Phase_To_Neutral_Swell_Threshold_In_Percent As System.Windows.Forms.TextBox
    Friend WithEvents Phase_To_Phase_RVC_Events As System.Windows.Forms.ComboBox
    Friend WithEvents Phase_To_Phase_RVC_Hysteresis_In_Percent As System.Windows.Forms.TextBox
    Friend WithEvents Phase_To_Phase_RVC_Threshold_In_Percent As System.Windows.Forms.TextBox
    Friend WithEvents Phasor_Measurement_Group_Delay_In_Microseconds As System.Windows.Forms.TextBox
    Friend WithEvents Pressure_Mode As System.Windows.Forms.ComboBox
    Friend WithEvents Pressure_Unit As System.Windows.Forms.ComboBox
    Friend WithEvents Probe_A_Acceleration_Display_Unit As System.Windows.Forms.ComboBox
    Friend WithEvents Probe_A_Acceleration_Range_in_g As System.Windows.Forms.ComboBox
    Friend WithEvents Probe_A_Acceleration_Samples_Per_Second As System.Windows.Forms.ComboBox
    Friend WithEvents Probe_A_LED_Activity As System.Windows.Forms.CheckBox
    Friend WithEvents Probe_A_Mechanical_Shock_Threshold_in_g_per_millisecond As System.Windows.Forms.NumericUpDown
    Friend WithEvents Probe_A_Remove_Gravity_Vector As System.Windows.Forms.CheckBox
    Friend WithEvents Probe_A_Seismic_Threshold_in_g As System.Windows.Forms.NumericUpDown
    Friend WithEvents Probe_B_LED_Activity As System.Windows.Forms.CheckBox
    Friend WithEvents Probe_B_Seismic_Threshold_in_g As System.Windows.Forms.NumericUpDown
    Friend WithEvents RM8_Averaging_Period_Option As System.Windows.Forms.ComboBox
    Friend WithEvents Record_Current_I1_I2_I3_Channel As System.Windows.Forms.ComboBox
    Friend WithEvents Record_Current_I4_Channel As System.Windows.Forms.ComboBox
    Friend WithEvents Record_Current_I5_Channel As System.Windows.Forms.ComboBox
    Friend WithEvents Record_IEC_61000DASH4DASH30_10_Min_Interval As System.Windows.Forms.CheckBox
    Friend WithEvents Snapshot_Trigger_Hour As System.Windows.Forms.NumericUpDown
    Friend WithEvents Station_Name As System.Windows.Forms.TextBox
    Friend WithEvents Streaming_Harmonic_Order As System.Windows.Forms.NumericUpDown
    Friend WithEvents Trigger_Relay_On_Dip As System.Windows.Forms.Panel
    Friend WithEvents Trigger_Relay_On_Interruption As System.Windows.Forms.Panel
    Friend WithEvents Trigger_Relay_On_Major_Dip As System.Windows.Forms.Panel
    Friend WithEvents Trigger_Relay_On_Swell As System.Windows.Forms.Panel
    Friend WithEvents Voltage_2_L1_Dip_Events As System.Windows.Forms.CheckBox
    Friend WithEvents Voltage_2_L1_Dip_Thresholds_In_Percent_of_Voltage_2_Nominal As System.Windows.Forms.TextBox
    Friend WithEvents Voltage_2_L1_Hysteresis_Thresholds_In_Percent_of_Voltage_2_Nominal As System.Windows.Forms.TextBox
    Friend WithEvents Voltage_2_L1_Swell_Events As System.Windows.Forms.CheckBox
    Friend WithEvents Voltage_2_L1_Swell_Thresholds_In_Percent_of_Voltage_2_Nominal As System.Windows.Forms.TextBox
    Friend WithEvents Voltage_2_L2_Dip_Events As System.Windows.Forms.CheckBox
    Friend WithEvents Voltage_2_L2_Dip_Thresholds_In_Percent_of_Voltage_2_Nominal As System.Windows.Forms.TextBox
    Friend WithEvents Voltage_2_L2_Hysteresis_Thresholds_In_Percent_of_Voltage_2_Nominal As System.Windows.Forms.TextBox
    Friend WithEvents Voltage_2_L2_Swell_Events As System.Windows.Forms.CheckBox
    Friend WithEvents Voltage_2_L2_Swell_Thresholds_In_Percent_of_Voltage_2_Nominal As System.Windows.Forms.TextBox
    Friend WithEvents Voltage_2_L3_Dip_Events As System.Windows.Forms.CheckBox
    Friend WithEvents Voltage_2_L3_Dip_Thresholds_In_Percent_of_Voltage_2_Nominal As System.Windows.Forms.TextBox
    Friend WithEvents Voltage_2_L3_Hysteresis_Thresholds_In_Percent_of_Voltage_2_Nominal As System.Windows.Forms.TextBox
    Friend WithEvents Voltage_2_L3_Swell_Events As System.Windows.Forms.CheckBox
    Friend WithEvents Voltage_2_L3_Swell_Thresholds_In_Percent_of_Voltage_2_Nominal As System.Windows.Forms.TextBox
    Friend WithEvents Voltage_2_Nominal_Voltage As System.Windows.Forms.TextBox
    Friend WithEvents Voltage_Threshold_In_Percent_Of_Nominal As System.Windows.Forms.TextBox
    Friend WithEvents chkATT12 As System.Windows.Forms.CheckBox
    Friend WithEvents chkATT34 As System.Windows.Forms.CheckBox
    Friend WithEvents lb2Binary_File_Recording_Period_In_Minutes As System.Windows.Forms.Label
    Friend WithEvents lb2Phasor_Measurement_Group_Delay_In_Microseconds As System.Windows.Forms.Label
    Friend WithEvents lbAN3unit As System.Windows.Forms.Label
    Friend WithEvents lbAN4unit As System.Windows.Forms.Label
    Friend WithEvents lbAN4unit2 As System.Windows.Forms.Label
    Friend WithEvents lbAN4unitDip As System.Windows.Forms.Label
    Friend WithEvents lbAN4unitHyst As System.Windows.Forms.Label
    Friend WithEvents lbAN4unitSwell As System.Windows.Forms.Label
    Friend WithEvents lbBinary_File_Recording_Period_In_Minutes As System.Windows.Forms.Label
    Friend WithEvents lbBinary_File_Recording_Type As System.Windows.Forms.Label
    Friend WithEvents lbC37_Reporting_Rate_In_Frames_Per_Second As System.Windows.Forms.Label
    Friend WithEvents lbDatabase_Server_IP_address As System.Windows.Forms.Label
    Friend WithEvents lbDevice_ID_Code As System.Windows.Forms.Label
    Friend WithEvents lbDevice_Port As System.Windows.Forms.Label
    Friend WithEvents lbDipAN8_1 As System.Windows.Forms.Label
    Friend WithEvents lbDipAN8_2 As System.Windows.Forms.Label
    Friend WithEvents lbDipAN8_3 As System.Windows.Forms.Label
    Friend WithEvents lbDipAN8_4 As System.Windows.Forms.Label
    Friend WithEvents lbDipAN8_5 As System.Windows.Forms.Label
    Friend WithEvents lbDipAN8_6 As System.Windows.Forms.Label
    Friend WithEvents lbDipAN8_7 As System.Windows.Forms.Label
    Friend WithEvents lbDipAN8_8 As System.Windows.Forms.Label
    Friend WithEvents lbEnable_Frequency_And_Power_Recording As System.Windows.Forms.Label
    Friend WithEvents lbEvent_Summary_Email_BCC_1 As System.Windows.Forms.Label
    Friend WithEvents lbEvent_Summary_Email_BCC_2 As System.Windows.Forms.Label
    Friend WithEvents lbEvent_Summary_Email_BCC_3 As System.Windows.Forms.Label
    Friend WithEvents lbEvent_Summary_Email_CC_1 As System.Windows.Forms.Label
    Friend WithEvents lbEvent_Summary_Email_CC_2 As System.Windows.Forms.Label
    Friend WithEvents lbEvent_Summary_Email_CC_3 As System.Windows.Forms.Label
    Friend WithEvents lbHTTP_Admin_Password As System.Windows.Forms.Label
    Friend WithEvents lbHTTP_Admin_User_Name As System.Windows.Forms.Label
    Friend WithEvents lbHTTP_Password As System.Windows.Forms.Label
    Friend WithEvents lbHTTP_User_Name As System.Windows.Forms.Label
    Friend WithEvents lbMains_Signaling_Channel As System.Windows.Forms.Label
    Friend WithEvents lbMains_Signaling_Harmonic_In_Hz As System.Windows.Forms.Label
    Friend WithEvents lbMains_Signaling_Recording_Period_In_Seconds As System.Windows.Forms.Label
    Friend WithEvents lbMains_Signaling_Threshold_In_Volts As System.Windows.Forms.Label
    Friend WithEvents lbNTP_Update_Interval_In_Hours As System.Windows.Forms.Label
    Friend WithEvents lbPMU_Channel_Configuration As System.Windows.Forms.Label
    Friend WithEvents lbPhasor_Measurement_Group_Delay_In_Microseconds As System.Windows.Forms.Label
    Friend WithEvents lbStation_Name As System.Windows.Forms.Label
    Friend WithEvents lbTrigger_Relay_On_Voltage_2_L1_Dip As System.Windows.Forms.Label
    Friend WithEvents lbTrigger_Relay_On_Voltage_2_L1_Swell As System.Windows.Forms.Label
    Friend WithEvents lbTrigger_Relay_On_Voltage_2_L2_Dip As System.Windows.Forms.Label
    Friend WithEvents lbTrigger_Relay_On_Voltage_2_L2_Swell As System.Windows.Forms.Label
    Friend WithEvents lbTrigger_Relay_On_Voltage_2_L3_Dip As System.Windows.Forms.Label
    Friend WithEvents lbTrigger_Relay_On_Voltage_2_L3_Swell As System.Windows.Forms.Label
    Friend WithEvents rdRated As System.Windows.Forms.RadioButton
    Friend WithEvents Require_HTTP_Authorization As System.Windows.Forms.CheckBox
    Friend WithEvents Require_HTTP_Admin_Authorization As System.Windows.Forms.CheckBox
    Friend WithEvents Web_Server_Command_Page As System.Windows.Forms.CheckBox
    Friend WithEvents Enable_Modbus As System.Windows.Forms.CheckBox
    Friend WithEvents Enable_C37_Datastream As System.Windows.Forms.CheckBox
    Friend WithEvents Enable_Data_Transfer_to_Database_Server As System.Windows.Forms.CheckBox
    Friend WithEvents rd14Channels As System.Windows.Forms.RadioButton
    Friend WithEvents pgeDStream As System.Windows.Forms.TabPage
    Friend WithEvents pgeMains As System.Windows.Forms.TabPage
    Friend WithEvents pgeEmailS As System.Windows.Forms.TabPage
    Friend WithEvents pgeEmailIn As System.Windows.Forms.TabPage
    Friend WithEvents pnVAT2 As System.Windows.Forms.Panel
    Friend WithEvents AN8DASH1_Ratio As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH2_Ratio As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH3_Ratio As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH4_Ratio As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH5_Ratio As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH6_Ratio As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH7_Ratio As System.Windows.Forms.TextBox
    Friend WithEvents AN8DASH8_Ratio As System.Windows.Forms.TextBox
    Friend WithEvents RDip1 As System.Windows.Forms.CheckBox


    'Creates every WithEvents member of the form and places the controls as the layout resource
    'lists them: "[Container]" starts a container's children, one row a line, items of a row
    'parted by " + ", an item's text, combo items or numeric range after "|", "@name" a list of items.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly
        Dim members As New Dictionary(Of String, Object)
        Me.SuspendLayout()
        For Each field As Reflection.FieldInfo In GetType(Config).GetFields(flags)
            Dim member As Runtime.CompilerServices.AccessedThroughPropertyAttribute = Attribute.GetCustomAttribute(field, GetType(Runtime.CompilerServices.AccessedThroughPropertyAttribute))
            If member IsNot Nothing Then
                Dim item As Object = Activator.CreateInstance(field.FieldType)
                GetType(Config).GetProperty(member.PropertyName, flags).SetValue(Me, item, Nothing)
                If TypeOf item Is Control OrElse TypeOf item Is ToolStripItem Then item.Name = member.PropertyName
                members(member.PropertyName) = item
            End If
        Next

        Dim lines() As String
        Using reader As New IO.StreamReader(GetType(Config).Assembly.GetManifestResourceStream("PelteMex.Layout.txt"))
            lines = reader.ReadToEnd().Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
        Dim listed As New HashSet(Of String)
        For Each line As String In lines
            If Not "'@[".Contains(line(0)) Then
                For Each item As String In line.Split({" + "}, StringSplitOptions.None)
                    listed.Add(item.Split("|"c)(0).Trim())
                Next
            End If
        Next
        Dim lists As New Dictionary(Of String, String())
        Dim rows As New Dictionary(Of Control, List(Of List(Of Control)))
        Dim parent As Control = Nothing
        For Each line As String In lines
            If line.StartsWith("@") Then
                lists(line.Split("|"c)(0)) = line.Substring(line.IndexOf("|"c) + 1).Split("|"c)
            ElseIf line.StartsWith("[") Then
                parent = members(line.Trim("[]".ToCharArray()))
                rows(parent) = New List(Of List(Of Control))
            ElseIf Not line.StartsWith("'") Then
                Dim row As New List(Of Control)
                For Each item As String In line.Split({" + "}, StringSplitOptions.None)
                    Dim parts As New List(Of String)
                    For Each part As String In item.Trim().Split("|"c)
                        If lists.ContainsKey(part) Then parts.AddRange(lists(part)) Else parts.Add(part)
                    Next
                    Dim ctrl As Control = members(parts(0))
                    If members.ContainsKey("lb" & parts(0)) AndAlso Not listed.Contains("lb" & parts(0)) Then
                        row.Add(members("lb" & parts(0)))
                        setLayoutText(row.Last, Nothing)
                    End If
                    parts.RemoveAt(0)
                    If TypeOf ctrl Is ComboBox Then
                        CType(ctrl, ComboBox).Items.AddRange(parts.ToArray())
                    ElseIf TypeOf ctrl Is NumericUpDown Then
                        Dim box As NumericUpDown = ctrl
                        box.Minimum = Decimal.Parse(parts(0), Globalization.CultureInfo.InvariantCulture)
                        box.Maximum = Decimal.Parse(parts(1), Globalization.CultureInfo.InvariantCulture)
                        If parts.Count > 2 Then box.DecimalPlaces = parts(2) : box.Increment = 1 / 10 ^ box.DecimalPlaces
                    ElseIf Not TypeOf ctrl Is TextBox AndAlso (TypeOf ctrl Is TabPage OrElse Not TypeOf ctrl Is Panel) Then
                        setLayoutText(ctrl, If(parts.Count > 0, parts(0), If(members.ContainsKey("lb" & ctrl.Name) AndAlso TypeOf ctrl Is CheckBox, "", Nothing)))
                    End If
                    row.Add(ctrl)
                Next
                For Each ctrl As Control In row
                    parent.Controls.Add(ctrl)
                Next
                rows(parent).Add(row)
            End If
        Next
        For Each page As TabPage In ConfigTab.TabPages
            page.AutoScroll = True
            arrangeLayout(page, rows)
        Next

        Dim menu As New MenuStrip
        FileToolStripMenuItem.Text = "&File"
        mSave.Text = "&Save"
        FileToolStripMenuItem.DropDownItems.AddRange({New ToolStripMenuItem("&Open...", Nothing, AddressOf mOpen_Click), mSave,
            New ToolStripMenuItem("Save &As...", Nothing, AddressOf mnuSave_Click, "mSaveAs"), New ToolStripSeparator,
            New ToolStripMenuItem("Print Pre&view...", Nothing, AddressOf mnuPrintPreview_Click), New ToolStripMenuItem("Page Set&up...", Nothing, AddressOf mnuPageSetup_Click),
            New ToolStripMenuItem("&Print...", Nothing, AddressOf mnuPrint_Click), New ToolStripSeparator, New ToolStripMenuItem("E&xit", Nothing, AddressOf mnuExit_Click)})
        AddHandler mSave.Click, AddressOf mnuSave_Click
        AddHandler FileToolStripMenuItem.DropDownOpening, AddressOf mnuFile_Click
        HelpToolStripMenuItem.Text = "&Help"
        HelpToolStripMenuItem.DropDownItems.AddRange({New ToolStripMenuItem("&Help", Nothing, AddressOf mnuHelp_Click), New ToolStripMenuItem("&About", Nothing, AddressOf mnuAbout_Click)})
        menu.Items.AddRange({FileToolStripMenuItem, HelpToolStripMenuItem})
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
        StatusStrip1.Items.Add(myStatusLabel1)
        StatusStrip1.MinimumSize = New Size(0, 22)
        treeConfig.Dock = DockStyle.Left
        treeConfig.Width = 230
        treeConfig.HideSelection = False
        treeConfig.DrawMode = TreeViewDrawMode.OwnerDrawText
        For Each page As TabPage In ConfigTab.TabPages
            Dim node As TreeNode = treeConfig.Nodes.Add(page.Name, page.Text)
            For Each inner As Control In page.Controls
                If TypeOf inner Is TabControl AndAlso (page Is pgeRelay OrElse page Is pgeTrigAux) Then
                    For Each innerPage As TabPage In CType(inner, TabControl).TabPages
                        node.Nodes.Add(innerPage.Name, innerPage.Text)
                    Next
                End If
            Next
        Next
        treeConfig.ExpandAll()
        ConfigTab.Dock = DockStyle.Fill
        Me.Controls.AddRange({ConfigTab, treeConfig, StatusStrip1, menu})
        Me.MainMenuStrip = menu
        Me.ClientSize = New Size(1150, 760)
        Me.Text = "PelteMex - NorreLor 3 Configurator"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    'A label takes its text from its name where the layout gives none ("DASH" stands for "-").
    Private Shared Sub setLayoutText(ctrl As Control, text As String)
        If text Is Nothing Then
            text = ctrl.Name.Replace("DASH", "-")
            For Each prefix As String In {"lb2", "lbl", "lb"}
                If text.StartsWith(prefix) Then text = text.Substring(prefix.Length) : Exit For
            Next
            text = text.Replace("_", " ").Trim()
        End If
        ctrl.Text = text
    End Sub

    'Places each container's rows top to bottom, the items of a row left to right, the first labels
    'of the rows in one column; a container takes the size of what it holds.
    Private Shared Function arrangeLayout(container As Control, rows As Dictionary(Of Control, List(Of List(Of Control)))) As Size
        If TypeOf container Is TabControl Then
            Dim largest As New Size(0, 0)
            For Each page As TabPage In CType(container, TabControl).TabPages
                Dim pageSize As Size = arrangeLayout(page, rows)
                largest = New Size(Math.Max(largest.Width, pageSize.Width), Math.Max(largest.Height, pageSize.Height))
            Next
            Return largest + New Size(12, 32)
        End If
        Dim margin As Integer = If(TypeOf container Is Panel AndAlso Not TypeOf container Is TabPage, 0, 8)
        Dim y As Integer = If(TypeOf container Is GroupBox, 20, margin)
        Dim width As Integer = 0
        If Not rows.ContainsKey(container) Then Return New Size(margin, margin)
        Dim column As Integer = 0
        For Each row As List(Of Control) In rows(container)
            If row.Count > 1 AndAlso TypeOf row(0) Is Label Then column = Math.Max(column, Math.Min(row(0).PreferredSize.Width, 360))
        Next
        For Each row As List(Of Control) In rows(container)
            Dim x As Integer = margin
            Dim height As Integer = 0
            For i As Integer = 0 To row.Count - 1
                Dim ctrl As Control = row(i)
                If rows.ContainsKey(ctrl) OrElse TypeOf ctrl Is TabControl Then
                    ctrl.Size = arrangeLayout(ctrl, rows)
                ElseIf TypeOf ctrl Is TextBox Then
                    ctrl.Width = 160
                ElseIf TypeOf ctrl Is NumericUpDown Then
                    ctrl.Width = 100
                ElseIf TypeOf ctrl Is ComboBox Then
                    Dim widest As Integer = 0
                    For Each item As Object In CType(ctrl, ComboBox).Items
                        widest = Math.Max(widest, TextRenderer.MeasureText(item.ToString(), ctrl.Font).Width)
                    Next
                    ctrl.Width = Math.Min(Math.Max(160, widest + 30), 360)
                ElseIf TypeOf ctrl Is Button Then
                    ctrl.Size = New Size(Math.Max(100, ctrl.PreferredSize.Width + 10), 26)
                Else
                    CType(ctrl, Object).AutoSize = True
                    ctrl.Size = ctrl.PreferredSize
                End If
                ctrl.Location = New Point(x, y)
                x += If(i = 0 AndAlso row.Count > 1 AndAlso TypeOf ctrl Is Label, Math.Max(column, ctrl.Width), ctrl.Width) + 6
                height = Math.Max(height, ctrl.Height)
            Next
            width = Math.Max(width, x)
            y += height + 4
        Next
        Return New Size(width + margin, y + margin)
    End Function

End Class
