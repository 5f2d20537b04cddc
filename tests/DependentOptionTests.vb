''' <summary>
''' Dependent options: DisableOrEnableObjectsByTag reached through its controls, dual voltage and
''' power, the load groups and the current-to-voltage associations.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class DependentOptionTests

    <Test>
    Public Sub APlainOptionEnablesItsFieldsAndDisablesThemAgain()
        Using form = TestSupport.NewWindow()
            form.Enable_NTP.Checked = True
            Assert.IsTrue(form.NTP_Server.Enabled)
            Assert.IsTrue(form.NTP_Update_Interval_In_Hours.Enabled)
            form.Enable_NTP.Checked = False
            Assert.IsFalse(form.NTP_Server.Enabled)
            Assert.IsFalse(form.NTP_Update_Interval_In_Hours.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub DataBackupMovesOffTheFirstTargetWhenTicked()
        Using form = TestSupport.NewWindow()
            ' With index 0 chosen, ticking the backup is expected to move the target to index 2
            ' and enable the list. The second half starts from index 1 and expects it to be kept,
            ' so only a first-target choice is moved.
            form.Data_Backup_to.SelectedIndex = 0
            form.Enable_Data_Backup.Checked = True
            Assert.AreEqual(2, form.Data_Backup_to.SelectedIndex)
            Assert.IsTrue(form.Data_Backup_to.Enabled)
            form.Data_Backup_to.SelectedIndex = 1
            form.Enable_Data_Backup.Checked = False
            ' Unticking first makes the tick a real change, so the handler runs again with index 1
            ' already chosen.
            form.Enable_Data_Backup.Checked = True
            Assert.AreEqual(1, form.Data_Backup_to.SelectedIndex, "another target is kept")
        End Using
    End Sub

    <Test>
    Public Sub CalibrationBoxEnablesTheModuleFields()
        Using form = TestSupport.NewWindow()
            form.chkCalibration1.Checked = True
            form.chkCalibration1.Checked = False
            Assert.IsFalse(form.I1SN.Enabled)
            form.chkCalibration1.Checked = True
            Assert.IsTrue(form.I1SN.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub DualVoltageTurnsItsPageAndLabelsOnAndOff()
        Using form = TestSupport.NewWindow()
            ' Visible reads False for a control whose page is not shown, so pgePowers is selected
            ' before the panel and load-name Visible checks.
            form.ConfigTab.SelectedTab = form.pgePowers
            ' Current_Range 1 is the value DVRange and DV1Range are expected to keep once dual
            ' voltage starts, while Current_Range itself moves to 2. I1's range is set to 3 so
            ' that the later DV1Range change to 0 can be seen reaching Current_I1_Range.
            form.Current_Range.SelectedIndex = 1
            form.Current_I1_Range.SelectedIndex = 3
            form.Voltage_Mains_Label.Text = "Grid"
            form.Dual_Voltage_Mode.Checked = True
            Assert.IsTrue(form.DVRatio.Enabled)
            Assert.IsTrue(form.Dual_Power_Mode.Enabled)
            Assert.IsFalse(form.DVRange.Enabled)
            Assert.AreEqual(1, form.DVRange.SelectedIndex, "the range before dual voltage")
            Assert.AreEqual(2, form.Current_Range.SelectedIndex)
            Assert.AreEqual(1, form.DV1Range.SelectedIndex, "the range before dual voltage")
            ' In dual voltage, Label81 shows L1 instead of L1-N and Label233 shows the primed L1'.
            ' The mains label "Grid" names the load on 6_7_8.
            Assert.AreEqual("L1", form.Label81.Text)
            Assert.AreEqual("L1'", form.Label233.Text)
            Assert.AreEqual("Grid", form.Name_of_3Phase_Load_on_6_7_8.Text)
            Assert.IsTrue(form.pnDualPower1.Visible)
            Assert.IsFalse(form.gbCurrentHarm.Enabled)

            form.Voltage_2_Label.Text = "Genset"
            Assert.AreEqual("Genset", form.Name_of_3Phase_Load_on_9_10_11.Text, "a source label names its load")
            form.DV1Range.SelectedIndex = 0
            Assert.AreEqual(0, form.Current_I1_Range.SelectedIndex, "DV1Range is I1's range")

            ' Turning dual voltage off must undo its effects: DVRatio is disabled, the mode box
            ' stays usable, the labels return to phase pairs such as L3-L1, the attenuator goes
            ' back to index 0 and the panel is hidden.
            form.Dual_Voltage_Mode.Checked = False
            Assert.IsFalse(form.DVRatio.Enabled)
            Assert.IsTrue(form.Dual_Voltage_Mode.Enabled)
            Assert.AreEqual("L1-N", form.Label81.Text)
            Assert.AreEqual("L3-L1", form.Label231.Text)
            Assert.AreEqual(0, form.Attenuator_Model_DualVoltageMode.SelectedIndex)
            Assert.IsFalse(form.pnDualPower1.Visible)
            Assert.IsTrue(form.Enable_3Phase_Group_on_1_2_3.Checked, "the first circuit falls back to its three-phase group")
        End Using
    End Sub

    <Test>
    Public Sub DualPowerPutsTheSourcesOnTwoThreePhaseLoads()
        Using form = TestSupport.NewWindow()
            form.ConfigTab.SelectedTab = form.pgePowers
            ' Dual power is turned on only after dual voltage and cabling index 0 are set. It is
            ' then expected to hand both sources a three-phase group, untick single-phase group 9,
            ' tick I10I2, lock the 6_7_8 load name and set the recording channel to index 2.
            form.Dual_Voltage_Mode.Checked = True
            form.Voltage_2_Cabling_Configuration.SelectedIndex = 0
            form.Dual_Power_Mode.Checked = True
            Assert.IsTrue(form.Enable_3Phase_Group_on_6_7_8.Checked)
            Assert.IsTrue(form.Enable_3Phase_Group_on_9_10_11.Checked)
            Assert.IsFalse(form.Enable_1Phase_Group_9.Checked)
            Assert.IsTrue(form.I10I2.Checked)
            Assert.IsFalse(form.Name_of_3Phase_Load_on_6_7_8.Enabled)
            Assert.AreEqual(2, form.Record_Current_I1_I2_I3_Channel.SelectedIndex)
            Assert.IsTrue(form.pnDualPower2.Visible)

            form.Dual_Power_Mode.Checked = False
            Assert.IsTrue(form.Name_of_3Phase_Load_on_6_7_8.Enabled)
            Assert.IsFalse(form.pnDualPower2.Visible)

            ' Dual power is left on while dual voltage is turned off, to show that the dependent
            ' option is unticked along with it.
            form.Dual_Power_Mode.Checked = True
            form.Dual_Voltage_Mode.Checked = False
            Assert.IsFalse(form.Dual_Power_Mode.Checked, "no dual power without dual voltage")
        End Using
    End Sub

    <Test>
    Public Sub AN8ModuleAsksOnceAndANoLeavesItOff()
        Using form = TestSupport.NewWindow()
            ' Answering runs the tick with every prompt answered No. Its Count is read as the
            ' number of questions asked: one the first time, with the box left unticked.
            Dim asked = TestSupport.Answering(DialogResult.No, Sub() form.Enable_AN8DASHi_Module.Checked = True)
            Assert.AreEqual(1, asked.Count)
            Assert.IsFalse(form.Enable_AN8DASHi_Module.Checked)

            ' A second tick, also answered No, is expected to ask nothing and keep the box ticked.
            ' Unticking it then disables the event group.
            asked = TestSupport.Answering(DialogResult.No, Sub() form.Enable_AN8DASHi_Module.Checked = True)
            Assert.AreEqual(0, asked.Count)
            Assert.IsTrue(form.gbAN8_3.Enabled)
            form.Enable_AN8DASHi_Module.Checked = False
            Assert.IsFalse(form.gbAN8_3Ev.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub SummaryEmailAndSnmpGovernTheirFields()
        Using form = TestSupport.NewWindow()
            ' Each direction checks a different field, BCC_3 on the tick and To_1 on the untick.
            form.Enable_Event_Summary_Email.Checked = True
            Assert.IsTrue(form.Event_Summary_Email_BCC_3.Enabled)
            form.Enable_Event_Summary_Email.Checked = False
            Assert.IsFalse(form.Event_Summary_Email_To_1.Enabled)

            form.SNMPD_Traps.Checked = True
            form.SNMP_Trap_Version.SelectedItem = "V3"
            form.SNMP_V3_Security_Level.SelectedItem = "authNoPriv"
            form.SNMPD_Polling.Checked = False
            ' The untick and tick run the traps handler again after version V3, authNoPriv and
            ' polling off are all set, so the checks see that combination. Auth is on, priv is
            ' off, and there is no community name.
            form.SNMPD_Traps.Checked = False
            form.SNMPD_Traps.Checked = True
            Assert.IsTrue(form.SNMP_V3_Auth_Password.Enabled)
            Assert.IsFalse(form.SNMP_V3_Priv_Password.Enabled)
            Assert.IsFalse(form.SNMP_V1_V2_Community_Name.Enabled, "a V3 trap without polling needs no community")
            form.SNMPD_Traps.Checked = False
            Assert.IsFalse(form.SNMP_Trap_Server.Enabled)
            Assert.IsFalse(form.SNMP_V3_User_Name.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub IoTMethodsShowTheFieldsTheyNeed()
        Using form = TestSupport.NewWindow()
            form.ConfigTab.SelectedTab = form.pgeIOT
            ' Each method shows only its own fields: HTTP shows the endpoint, and the relay method
            ' shows chkIOT. OFF hides the server and unticks chkIOT while hiding it.
            form.IoT_Method.SelectedItem = "HTTP"
            Assert.IsTrue(form.IOT_Endpoint.Visible)
            Assert.IsFalse(form.chkIOT.Visible)
            form.IoT_Method.SelectedItem = "GE IoT Relay"
            Assert.IsTrue(form.chkIOT.Visible)
            Assert.IsFalse(form.IOT_Endpoint.Visible)
            form.chkIOT.Checked = True
            form.IoT_Method.SelectedItem = "OFF"
            Assert.IsFalse(form.IoT_Server.Visible)
            Assert.IsFalse(form.chkIOT.Checked, "a hidden option is cleared")
        End Using
    End Sub

    <Test>
    Public Sub AThreePhaseGroupTakesItsChannelsAndGivesThemBack()
        Using form = TestSupport.NewWindow()
            form.ConfigTab.SelectedTab = form.pgePowers
            ' Group 7 is named and ticked, while group 8 is ticked but left unnamed. The
            ' three-phase group on 6_7_8 then takes all three channels: 7 is unticked and its name
            ' hidden, 6 is disabled, and the two-phase option for circuit 2 becomes available.
            form.Enable_1Phase_Group_7.Checked = True
            form.Name_of_1Phase_Load_7.Text = "Pump"
            form.Enable_1Phase_Group_8.Checked = True
            form.Enable_3Phase_Group_on_6_7_8.Checked = True
            Assert.IsFalse(form.Enable_1Phase_Group_7.Checked)
            Assert.IsFalse(form.Enable_1Phase_Group_6.Enabled)
            Assert.IsFalse(form.Name_of_1Phase_Load_7.Visible)
            Assert.IsTrue(form.Name_of_3Phase_Load_on_6_7_8.Visible)
            Assert.IsTrue(form.Enable_Circuit_2_2_Phase_Configuration.Enabled)
            form.Enable_Circuit_2_2_Phase_Configuration.Checked = True

            ' Releasing the channels re-ticks only a named group, 7 but not 8, keeps its name, and
            ' unticks the two-phase option that depended on the group.
            form.Enable_3Phase_Group_on_6_7_8.Checked = False
            Assert.IsTrue(form.Enable_1Phase_Group_7.Checked, "named, so ticked again")
            Assert.IsFalse(form.Enable_1Phase_Group_8.Checked, "no name, so left off")
            Assert.IsTrue(form.Enable_1Phase_Group_6.Enabled)
            Assert.AreEqual("Pump", form.Name_of_1Phase_Load_7.Text)
            Assert.IsFalse(form.Name_of_3Phase_Load_on_6_7_8.Visible)
            Assert.IsFalse(form.Enable_Circuit_2_2_Phase_Configuration.Checked)
        End Using
    End Sub

    <Test>
    Public Sub ASinglePhaseGroupIsTickedExactlyWhenItsNameHoldsText()
        Using form = TestSupport.NewWindow()
            form.ConfigTab.SelectedTab = form.pgePowers
            ' Typing a name ticks and shows group 12, and emptying it unticks and hides it. Once
            ' channel 13 belongs to a three-phase group, a name no longer ticks its single-phase
            ' group.
            form.Name_of_1Phase_Load_12.Text = "Lift"
            Assert.IsTrue(form.Enable_1Phase_Group_12.Checked)
            Assert.IsTrue(form.Name_of_1Phase_Load_12.Visible)
            form.Name_of_1Phase_Load_12.Text = ""
            Assert.IsFalse(form.Enable_1Phase_Group_12.Checked)
            Assert.IsFalse(form.Name_of_1Phase_Load_12.Visible)

            form.Enable_3Phase_Group_on_12_13_14.Checked = True
            form.Name_of_1Phase_Load_13.Text = "Fan"
            Assert.IsFalse(form.Enable_1Phase_Group_13.Checked, "a channel held by a three-phase group")
        End Using
    End Sub

    <Test>
    Public Sub EachCurrentKeepsOneVoltageAssociation()
        Using form = TestSupport.NewWindow()
            form.I3L1.Checked = True
            form.I3I2.Checked = True
            Assert.IsFalse(form.I3L1.Checked)
            Assert.IsTrue(form.I3I2.Checked)
            ' Cast(Of CheckBox) throws InvalidCastException if I3's container holds any other
            ' control. The count shows that ticking I3I2 left I3L1 as the only other box and
            ' unticked it.
            Assert.AreEqual(1, form.Current_I3_associated_to_Voltage.Controls.Cast(Of CheckBox).Count(Function(b) b.Checked))
            form.I4L3.Checked = True
            ' I4L3 lies in another current's set, so I3's choice must stay.
            Assert.IsTrue(form.I3I2.Checked, "another current keeps its own")
        End Using
    End Sub

End Class
