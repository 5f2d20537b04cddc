Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts every page back to its defaults; the window starts from them. Dual voltage comes first,
    ''' since its tick moves ranges, recording channels and loads that later pages set; DefTrend
    ''' reads the model chosen; the relays are cleared last, after the events that tag them.
    ''' </summary>
    Private Sub btnDefault_Click(sender As Object, e As EventArgs) Handles btnDefault.Click
        DefDualV()
        DefACV()
        DefACC()
        DefAN8()
        DefEnergy(rdNorreLor3V.Checked, rdNorreLor3VR.Checked, False)
        DefEvSnap()
        DefVoltT()
        DefCurrentT()
        DefAddCurT()
        DefAuxT()
        DefTempT()
        DefAccel()
        DefTrend()
        DefHarm()
        DefMains()
        DefIOT()
        DefChFilter()
        DefRepGen()
        DefVFD()
        DefRelayExt()
        DefRelay()
    End Sub

    ''' <summary>
    ''' Each page's defaults button puts back the defaults of its own page; EN50160 applies that
    ''' standard's limits to the trend page.
    ''' </summary>
    Private Sub btnPageDefaults_Click(sender As Object, e As EventArgs) _
        Handles btnDefRelayExt.Click, btnDefEvSnap.Click, btnDefVoltT.Click, btnDefCurrentT.Click,
                btnDefAddCurrentT.Click, btnAuxT.Click, btnTempT.Click, btnTrend.Click, btnHarmonics.Click,
                DefEnergySetup.Click, btnDefACV.Click, btnDefACC.Click, btnDefAN81.Click, btnDefPower.Click,
                btnDefRelay.Click, btnDefVFD.Click, btnIOT.Click, btnRepGen.Click, btnChFilter.Click, btnEN50160.Click

        Select Case sender.name
            Case "btnDefRelayExt"
                DefRelayExt()
            Case "btnDefEvSnap"
                DefEvSnap()
            Case "btnDefVoltT"
                DefVoltT()
            Case "btnDefCurrentT"
                DefCurrentT()
            Case "btnDefAddCurrentT"
                DefAddCurT()
            Case "btnAuxT"
                DefAuxT()
            Case "btnTempT"
                ' The environmental page holds both the probes and their accelerometers.
                DefTempT()
                DefAccel()
            Case "btnTrend"
                DefTrend()
            Case "btnHarmonics"
                DefHarm()
            Case "DefEnergySetup"
                DefEnergy(rdNorreLor3V.Checked, rdNorreLor3VR.Checked, False)
            Case "btnDefACV"
                DefACV()
            Case "btnDefACC"
                DefACC()
            Case "btnDefAN81"
                DefAN8()
            Case "btnDefPower"
                DefPower()
            Case "btnDefRelay"
                DefRelay()
            Case "btnDefVFD"
                DefVFD()
            Case "btnIOT"
                DefIOT()
            Case "btnRepGen"
                DefRepGen()
            Case "btnChFilter"
                DefChFilter()
            Case "btnEN50160"
                DefEN50160()
        End Select
    End Sub

    ''' <summary>
    ''' Resets the voltage page: wye at 120 V (208 V between phases, as DefDualV's voltage 2),
    ''' 60 Hz, ratio 1:1, unity gains, both channel sets recorded, the other recordings and flicker
    ''' off.
    ''' </summary>
    Private Sub DefACV()
        Power_Configuration.SelectedIndex = 0
        Nominal_Phase_To_Neutral_Voltage.Text = "120"
        Nominal_Phase_To_Phase_Voltage.Text = "208"
        ' 60Hz goes with a 120 V mains, as the flicker lamp's first entry does.
        Nominal_Frequency.SelectedIndex = 1
        Potential_Transformer_Ratio.Text = "1:1"
        Record_Phase_To_Neutral_Channels.SelectedIndex = 1
        Record_Phase_To_Phase_Channels.SelectedIndex = 1
        Record_10_Second_Frequency.Checked = False
        Record_Voltage_Unbalance.Checked = False
        Unbalance_Calculation_Method.SelectedIndex = 0
        Rotation_Convention_on_Vectors_Screen.SelectedIndex = 0
        Record_Flicker.Checked = False
        Flicker_Lamp_Voltage.SelectedIndex = 0
        VAT.Checked = False
        L1_E_Voltage_Gain_Calibration_Factor.Text = "1"
        L2_E_Voltage_Gain_Calibration_Factor.Text = "1"
        L3_E_Voltage_Gain_Calibration_Factor.Text = "1"
        N_E_Voltage_Gain_Calibration_Factor.Text = "1"
    End Sub

    ''' <summary>
    ''' Resets the currents I1-I8 page. Each current is connected to its own input (I1 to "I1 (1,2)",
    ''' the fifth entry, and so on); I1 to I5 are recorded; every other list takes its first entry,
    ''' ratios 1:1, gains 1, labels and calibration serial numbers blank, module calibration off.
    ''' </summary>
    Private Sub DefACC()
        Dim inputs() As ComboBox = {Current_I1_Input_Connected_To, Current_I2_Input_Connected_To, Current_I3_Input_Connected_To, Current_I4_Input_Connected_To, Current_I5_Input_Connected_To, Current_I6_Input_Connected_To, Current_I7_Input_Connected_To, Current_I8_Input_Connected_To}
        Dim firstEntry() As ComboBox = {Current_Range, Secondary_Current_Range, Record_Current_I6_Channel, Record_Current_I7_Channel, Record_Current_I8_Channel, DCCurrSensor, DCCurrSensor34,
                                        Current_I1_Transformer_Type, Current_I4_Transformer_Type, Current_I5_Transformer_Type, Current_I6_Transformer_Type, Current_I7_Transformer_Type, Current_I8_Transformer_Type,
                                        Current_I1_Range, Current_I4_Range, Current_I5_Range, Current_I6_Range, Current_I7_Range, Current_I8_Range, CT_TypeA, CT_TypeB, CT_TypeC, CT_TypeD, CT_TypeE, CT_TypeF,
                                        I1Mod, I2Mod, I3Mod, I4Mod, I5Mod, I6Mod, I7Mod, I8Mod, I1Ch, I2Ch, I3Ch, I4Ch, I5Ch, I6Ch, I7Ch, I8Ch}
        Dim inverts() As CheckBox = {Invert_Current_I1_Channel, Invert_Current_I2_Channel, Invert_Current_I3_Channel, Invert_Current_I4_Channel, Invert_Current_I5_Channel, Invert_Current_I6_Channel, Invert_Current_I7_Channel, Invert_Current_I8_Channel, Fundamental_VARs_Column_in_Event_CSV_Files}
        Dim ratios() As TextBox = {Current_Transformer_Ratio, Neutral_Current_Transformer_Ratio, Earth_Current_Transformer_Ratio, Current_I6_Transformer_Ratio, Current_I7_Transformer_Ratio, Current_I8_Transformer_Ratio}
        Dim blanks() As TextBox = {I1_Terminal_Channel_Label, I2_Terminal_Channel_Label, I3_Terminal_Channel_Label, I6_Terminal_Channel_Label, I7_Terminal_Channel_Label, I8_Terminal_Channel_Label,
                                   Current_I1_calibration_SN, Current_I2_calibration_SN, Current_I3_calibration_SN, Current_I4_calibration_SN, Current_I5_calibration_SN, Current_I6_calibration_SN, Current_I7_calibration_SN, Current_I8_calibration_SN,
                                   I1SN, I2SN, I3SN, I4SN, I5SN, I6SN, I7SN, I8SN}

        chkCalibration1.Checked = False
        ' The inputs list starts with the four voltage terminals, so current n is entry n + 3.
        For k As Integer = 0 To UBound(inputs)
            inputs(k).SelectedIndex = k + 4
        Next
        For k As Integer = 0 To UBound(firstEntry)
            firstEntry(k).SelectedIndex = 0
        Next
        check_unchecked_Obj(False, inverts)
        For k As Integer = 0 To UBound(ratios)
            ratios(k).Text = "1:1"
        Next
        For k As Integer = 0 To UBound(blanks)
            blanks(k).Text = ""
        Next
        ' I1 to I5 are recorded, as the voltages are.
        Record_Current_I1_I2_I3_Channel.SelectedIndex = 1
        Record_Current_I4_Channel.SelectedIndex = 1
        Record_Current_I5_Channel.SelectedIndex = 1
        TDD_Available_Current_In_Amps.Text = "0"
        I6_Current_Gain_Calibration_Factor.Text = "1"
        I7_Current_Gain_Calibration_Factor.Text = "1"
        I8_Current_Gain_Calibration_Factor.Text = "1"
    End Sub

    ''' <summary>
    ''' Resets the AN8 module page: module and recordings off, voltage mode, blank names and units,
    ''' ratios 1:1.
    ''' </summary>
    Private Sub DefAN8()
        Dim recs() As CheckBox = {Enable_AN8DASH1_Recording, Enable_AN8DASH2_Recording, Enable_AN8DASH3_Recording, Enable_AN8DASH4_Recording, Enable_AN8DASH5_Recording, Enable_AN8DASH6_Recording, Enable_AN8DASH7_Recording, Enable_AN8DASH8_Recording}
        Dim modes() As ComboBox = {AN8DASH1_Mode, AN8DASH2_Mode, AN8DASH3_Mode, AN8DASH4_Mode, AN8DASH5_Mode, AN8DASH6_Mode, AN8DASH7_Mode, AN8DASH8_Mode}
        Dim names() As TextBox = {AN8DASH1_Channel_Name, AN8DASH2_Channel_Name, AN8DASH3_Channel_Name, AN8DASH4_Channel_Name, AN8DASH5_Channel_Name, AN8DASH6_Channel_Name, AN8DASH7_Channel_Name, AN8DASH8_Channel_Name}
        Dim units() As TextBox = {AN8DASH1_Channel_Unit, AN8DASH2_Channel_Unit, AN8DASH3_Channel_Unit, AN8DASH4_Channel_Unit, AN8DASH5_Channel_Unit, AN8DASH6_Channel_Unit, AN8DASH7_Channel_Unit, AN8DASH8_Channel_Unit}
        Dim ratios() As TextBox = {AN8DASH1_Ratio, AN8DASH2_Ratio, AN8DASH3_Ratio, AN8DASH4_Ratio, AN8DASH5_Ratio, AN8DASH6_Ratio, AN8DASH7_Ratio, AN8DASH8_Ratio}

        Enable_AN8DASHi_Module.Checked = False
        For k As Integer = 0 To UBound(recs)
            recs(k).Checked = False
            modes(k).SelectedIndex = 0
            names(k).Text = ""
            units(k).Text = ""
            ratios(k).Text = "1:1"
        Next
    End Sub

    ''' <summary>
    ''' Resets the power and energy page: metering, KYZ output and PQDIF energy data off, first
    ''' intervals and VAR method, 1 Wh per pulse on channel 1.
    ''' </summary>
    Private Sub DefPower()
        Record_Energy_Metering.Checked = False
        Energy_Metering_Interval_in_Minutes.SelectedIndex = 0
        VAR_Calculations.SelectedIndex = 0
        chkKYZ.Checked = False
        Peak_Demand_Interval_In_Minutes.SelectedIndex = 0
        KYZ_Relay_in_Wh_per_Pulse.Text = "1"
        KYZ_Relay_Wh_Channel_Select.Value = 1
        Enable_Power_Quality_Data_In_Energy_PQDIF.Checked = False
    End Sub

    ''' <summary>
    ''' Resets the relay trigger page: every relay box cleared, relays 2 to 4 not latching and in
    ''' their first normal state.
    ''' </summary>
    Private Sub DefRelay()
        checkAllRelays(False)
        Relay_2_Enable_Latching.Checked = False
        Relay_3_Enable_Latching.Checked = False
        Relay_4_Enable_Latching.Checked = False
        Relay_2_Normal_State.SelectedIndex = 0
        Relay_3_Normal_State.SelectedIndex = 0
        Relay_4_Normal_State.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Resets the VFD page's own settings. The network and channel fields there are second copies
    ''' of the communications and channel pages' settings, and keep their values.
    ''' </summary>
    Private Sub DefVFD()
        Enable_DC_Rejection.Checked = False
        VFD_Set_1.SelectedIndex = 0
        VFD_Set_2.SelectedIndex = 0
        VFD_Set_3.SelectedIndex = 0
        VFD_Set_4.SelectedIndex = 0
        VFD_Set_5.SelectedIndex = 0
        VFD_Set_6.SelectedIndex = 0
        Min_VFD_Ripple_Ratio_of_Interest.Text = "0"
        Max_VFD_Ripple_Ratio_of_Interest.Text = "100"
        DriveScan_Model.Text = ""
        DS_model.SelectedIndex = 0
        DS_CT_ratio.SelectedIndex = 0
        DS_PT_AN_ratio.SelectedIndex = 0
        DS_Comm.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Resets the IoT page: method OFF, GE relay and DIG1 states off, port 0, first endpoint, blank
    ''' texts.
    ''' </summary>
    Private Sub DefIOT()
        Dim blanks() As TextBox = {IoT_Server, IoT_Authentication_Method, IoT_Authentication_Address, Note_4, IOT_BLE_Name, IOT_BLE_Company, IOT_BLE_Gen, IOT_BLE_Phone, IOT_BLE_Meas_Point, IOT_BLE_Cord, IOT_BLE_Addr, IOT_BLE_Email_Inst}

        ' IoT_Method's choice reads the GE relay box, so that box is cleared first.
        Enable_GE_IOT_Relay.Checked = False
        IoT_Method.SelectedIndex = 0
        IoT_Port.Value = 0
        IOT_Endpoint.SelectedIndex = 0
        chkIOT.Checked = False
        For k As Integer = 0 To UBound(blanks)
            blanks(k).Text = ""
        Next
    End Sub

    ''' <summary>
    ''' Sets every channel filter to its first entry (OFF).
    ''' </summary>
    Private Sub DefChFilter()
        For Each filter As ComboBox In gbChFilters.Controls.OfType(Of ComboBox)()
            filter.SelectedIndex = 0
        Next
    End Sub

    ''' <summary>
    ''' Resets the report generator: off, first template, 95 % coverage required.
    ''' </summary>
    Private Sub DefRepGen()
        Enable_Report_Generator.Checked = False
        Report_Template.SelectedIndex = 0
        Report_Coverage_Percentage_Requirement.Value = 95
    End Sub

    ''' <summary>
    ''' Applies the EN 50160 limits to the trend's limits of interest: voltage 90-110 %, frequency
    ''' 99-101 %, voltage THD 8 %, voltage unbalance 2 % and flicker 1. The other trend settings
    ''' keep their values.
    ''' </summary>
    Private Sub DefEN50160()
        Min_Volts_of_Interest_in_Percent_of_Nominal.Text = "90"
        Max_Volts_of_Interest_in_Percent_of_Nominal.Text = "110"
        Min_Frequency_of_Interest_in_Percent_of_Nominal.Text = "99"
        Max_Frequency_of_Interest_in_Percent_of_Nominal.Text = "101"
        Max_Voltage_THD_of_Interest_in_Percent.Text = "8"
        Max_Voltage_Unbalance_of_Interest_in_Percent.Text = "2"
        Max_Flicker_of_Interest.Text = "1"
    End Sub

End Class
