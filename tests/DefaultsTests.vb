''' <summary>
''' The defaults buttons: each page's button puts back its page's defaults, Defaults (all pages)
''' and the start put back every page's.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class DefaultsTests

    ''' <summary>
    ''' Selects the page's node by key, and the matching tab page is expected to follow.
    ''' TreeNodeCollection's string indexer finds only a top-level node whose Name equals the key
    ''' and returns Nothing otherwise. DoEvents pumps the pending messages so the switch has
    ''' finished. The buttons clicked afterwards sit on that page, and Button.PerformClick raises no
    ''' Click for a button that cannot be selected, such as one on a hidden page.
    ''' </summary>
    Private Shared Sub ShowPage(ByVal form As PelteMex.Config, ByVal page As String)
        form.treeConfig.SelectedNode = form.treeConfig.Nodes(page)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Val reads digits with a point as the decimal separator and stops at the first other
    ''' character, so a comma is turned into a point first. For example, "2,5" reads as 2.5, where
    ''' Val alone would give 2. Empty text reads as 0.
    ''' </summary>
    Private Shared Function Num(ByVal box As Control) As Double
        Return Val(box.Text.Replace(",", "."))
    End Function

    <Test>
    Public Sub VoltageEventsButtonPutsBackDipSwellInterruptionAndHysteresis()
        Using form = TestSupport.NewWindow()
            ShowPage(form, "pgeTrigVolt")
            form.Phase_To_Neutral_Dip_Threshold_In_Percent.Text = "80"
            form.Phase_To_Neutral_Swell_Threshold_In_Percent.Text = "120"
            form.Phase_To_Neutral_Interruption_Threshold_In_Percent.Text = "5"
            form.Phase_To_Neutral_Event_Hysteresis_In_Percent.Text = "3"
            form.btnDefVoltT.PerformClick()
            ' The typed 80, 120, 5 and 3 all differ from the defaults 90, 110, 10 and 2, so each
            ' assertion shows a value that was put back.
            Assert.AreEqual(90, Num(form.Phase_To_Neutral_Dip_Threshold_In_Percent))
            Assert.AreEqual(110, Num(form.Phase_To_Neutral_Swell_Threshold_In_Percent))
            Assert.AreEqual(10, Num(form.Phase_To_Neutral_Interruption_Threshold_In_Percent))
            Assert.AreEqual(2, Num(form.Phase_To_Neutral_Event_Hysteresis_In_Percent))
        End Using
    End Sub

    <Test>
    Public Sub ProbesButtonPutsBackProbesAndAccelerometers()
        Using form = TestSupport.NewWindow()
            ShowPage(form, "pgeEnv1")
            form.Probe_A_Overtemperature_Threshold_in_Deg_C.Text = "70"
            form.Probe_B_Tilt_Threshold_in_Degrees.Value = 10
            form.btnTempT.PerformClick()
            ' Probe A's threshold comes back as text and probe B's tilt as a Value, so the button
            ' is shown to reach both probes.
            Assert.AreEqual("50", form.Probe_A_Overtemperature_Threshold_in_Deg_C.Text)
            Assert.AreEqual(90, form.Probe_B_Tilt_Threshold_in_Degrees.Value)
        End Using
    End Sub

    <Test>
    Public Sub StartAndDefaultsButtonShowEveryPagesDefaults()
        Using form = TestSupport.NewWindow()
            ' The same checks run on the window as opened and again after btnDefault, so the start
            ' and the all-pages button are held to one set of values. Those values are taken from
            ' several pages: voltage events, mains signalling, the second voltage, power
            ' configuration, report template, probes and relays.
            Dim expect As Action = Sub()
                                       Assert.AreEqual(90, Num(form.Phase_To_Neutral_Dip_Threshold_In_Percent))
                                       Assert.AreEqual("60", form.Mains_Signaling_Threshold_In_Volts.Text)
                                       Assert.AreEqual("120", form.Voltage_2_Nominal_Voltage.Text)
                                       Assert.AreEqual("Wye", form.Power_Configuration.Text)
                                       Assert.AreEqual(0, form.Report_Template.SelectedIndex)
                                       Assert.AreEqual(90, form.Probe_A_Tilt_Threshold_in_Degrees.Value)
                                       Assert.IsFalse(form.RS1.Checked)
                                   End Sub
            expect()
            ShowPage(form, "pgeTrigVolt")
            form.Phase_To_Neutral_Dip_Threshold_In_Percent.Text = "80"
            form.Mains_Signaling_Threshold_In_Volts.Text = "10"
            form.Voltage_2_Nominal_Voltage.Text = "240"
            form.Power_Configuration.SelectedIndex = 2
            form.Report_Template.SelectedIndex = 2
            form.Probe_A_Tilt_Threshold_in_Degrees.Value = 10
            form.RS1.Checked = True
            ' Only pgeTrigVolt was shown while the fields were changed, and most of them lie on
            ' other pages. So the click from pgeGenInfo must reset more than the page on screen.
            ShowPage(form, "pgeGenInfo")
            form.btnDefault.PerformClick()
            expect()
        End Using
    End Sub

    <Test>
    Public Sub CurrentsButtonConnectsEachCurrentToItsOwnInputAndClearsThePage()
        Using form = TestSupport.NewWindow()
            ShowPage(form, "pgeACC")
            ' Each value set here differs from its default: I3 is pointed at input index 0, and
            ' the ratio, CT type, inversion and label are all changed. The assertions then see a
            ' real reset, with I1, I3 and I8 on their own terminals, a ratio of 1:1, type index 0,
            ' inversion off and an empty label.
            form.Current_I3_Input_Connected_To.SelectedIndex = 0
            form.Current_Transformer_Ratio.Text = "100:5"
            form.CT_TypeB.SelectedIndex = 2
            form.Invert_Current_I2_Channel.Checked = True
            form.I1_Terminal_Channel_Label.Text = "Feeder"
            form.btnDefACC.PerformClick()
            Assert.AreEqual("I1 (1,2)", form.Current_I1_Input_Connected_To.Text)
            Assert.AreEqual("I3 (5,6)", form.Current_I3_Input_Connected_To.Text)
            Assert.AreEqual("I8 (15,16)", form.Current_I8_Input_Connected_To.Text)
            Assert.AreEqual("1:1", form.Current_Transformer_Ratio.Text)
            Assert.AreEqual(0, form.CT_TypeB.SelectedIndex)
            Assert.IsFalse(form.Invert_Current_I2_Channel.Checked)
            Assert.AreEqual("", form.I1_Terminal_Channel_Label.Text)
        End Using
    End Sub

    <Test>
    Public Sub RelayButtonClearsEveryRelayAndLatching()
        Using form = TestSupport.NewWindow()
            ShowPage(form, "pgeRelay")
            form.RS1.Checked = True
            form.RPh3.Checked = True
            form.RLH24.Checked = True
            form.Relay_2_Enable_Latching.Checked = True
            form.Relay_3_Normal_State.SelectedIndex = 1
            form.btnDefRelay.PerformClick()
            ' Only check boxes placed directly in panels placed directly in gbRelay are visited,
            ' so boxes nested deeper are not covered. Each failure message carries the box's name.
            For Each panel As Panel In form.gbRelay.Controls.OfType(Of Panel)()
                For Each box As CheckBox In panel.Controls.OfType(Of CheckBox)()
                    Assert.IsFalse(box.Checked, box.Name)
                Next
            Next
            Assert.IsFalse(form.Relay_2_Enable_Latching.Checked)
            Assert.AreEqual(0, form.Relay_3_Normal_State.SelectedIndex)
        End Using
    End Sub

    <Test>
    Public Sub EN50160ButtonAppliesItsLimitsAndKeepsTheOtherTrendSettings()
        Using form = TestSupport.NewWindow()
            ShowPage(form, "pgeTrend")
            form.Max_Current_TDD_of_Interest_in_Percent.Text = "30"
            form.btnEN50160.PerformClick()
            ' NUnit compares the two arrays element by element in order, so each expected value
            ' pairs with the box at the same position. For example, 99 and 101 belong to the two
            ' frequency boxes and 1 to flicker.
            Assert.AreEqual({"90", "110", "99", "101", "8", "2", "1"},
                            {form.Min_Volts_of_Interest_in_Percent_of_Nominal.Text, form.Max_Volts_of_Interest_in_Percent_of_Nominal.Text,
                             form.Min_Frequency_of_Interest_in_Percent_of_Nominal.Text, form.Max_Frequency_of_Interest_in_Percent_of_Nominal.Text,
                             form.Max_Voltage_THD_of_Interest_in_Percent.Text, form.Max_Voltage_Unbalance_of_Interest_in_Percent.Text,
                             form.Max_Flicker_of_Interest.Text})
            ' TDD is not among the limits the button writes, so the 30 typed before the click must
            ' survive.
            Assert.AreEqual("30", form.Max_Current_TDD_of_Interest_in_Percent.Text)
        End Using
    End Sub

    <Test>
    Public Sub ChannelFilterButtonTurnsEveryFilterOff()
        Using form = TestSupport.NewWindow()
            ShowPage(form, "pgeChFilter")
            form.PMU_L1_E_CHANNEL_FILTER.SelectedIndex = 1
            form.PMU_C14_E_CHANNEL_FILTER.SelectedIndex = 3
            form.btnChFilter.PerformClick()
            ' Only combo boxes placed directly in gbChFilters are checked, and they are compared
            ' by Text. The two filters set to indexes 1 and 3 above ensure at least two boxes
            ' really change.
            For Each filter As ComboBox In form.gbChFilters.Controls.OfType(Of ComboBox)()
                Assert.AreEqual("OFF", filter.Text, filter.Name)
            Next
        End Using
    End Sub

End Class
