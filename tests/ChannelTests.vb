''' <summary>
''' Channel settings: unit labels, settings shown on two pages, what transformer types, inputs and
''' DC sensors govern, and the calibration page's join with the channel page.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ChannelTests

    <Test>
    Public Sub AnalogUnitsShowOnTheirLabelsAndOnThePairsWhenAlike()
        ' The Using block disposes the window when the test ends, even when an assertion fails.
        Using form = TestSupport.NewWindow()
            form.ConfigTab.SelectedTab = form.pgeTrigAux
            form.ANTabControl.SelectedTab = form.TabPage1
            form.AN1_E_Channel_Unit.Text = "mA"
            form.AN2_E_Channel_Unit.Text = "Hz"
            Assert.AreEqual("mA", form.lbAN1unit.Text)
            Assert.AreEqual("mA", form.lbAN1unit2.Text)
            Assert.AreEqual("Hz", form.lbAN2unit2.Text)
            ' lbDip12 is the AN1/AN2 pair label. It is hidden while the units differ (mA against
            ' Hz) and shown once both read mA. The hysteresis label then carries the shared unit.
            Assert.IsFalse(form.lbDip12.Visible)
            form.AN2_E_Channel_Unit.Text = "mA"
            Assert.IsTrue(form.lbDip12.Visible)
            Assert.AreEqual("mA", form.lbHyst12.Text)

            ' A blank unit shows as V; AN3 and AN4 in one unit show the pair's labels.
            form.ANTabControl.SelectedTab = form.TabPage2
            ' AN4 is set first so that blanking AN3 gives differing units. The blank shows as V
            ' and lbSwell34 stays hidden. Setting AN3 to A then matches AN4, and the pair label
            ' appears with that unit.
            form.AN4_E_Channel_Unit.Text = "A"
            form.AN3_E_Channel_Unit.Text = ""
            Assert.AreEqual("V", form.lbAN3unit.Text)
            Assert.IsFalse(form.lbSwell34.Visible)
            form.AN3_E_Channel_Unit.Text = "A"
            Assert.AreEqual("A", form.lbAN3unit.Text)
            Assert.IsTrue(form.lbSwell34.Visible)
            Assert.AreEqual("A", form.lbSwell34.Text)

            ' DASH in the control name stands for "-" in its setup key, as the Limits constructor
            ' maps it. This one unit reaches two labels at once.
            form.AN8DASH3_Channel_Unit.Text = "bar"
            Assert.AreEqual("bar", form.Label325.Text)
            Assert.AreEqual("bar", form.Label326.Text)
        End Using
    End Sub

    <Test>
    Public Sub SettingsOnTwoPagesStayEqualBothWays()
        Using form = TestSupport.NewWindow()
            ' The copies run both ways. A name typed on the first page fills its second-page twin,
            ' and ratios typed on the second page fill the first, for a numbered channel and the
            ' main ratio alike.
            form.AN2_E_Channel_Name.Text = "Flow"
            Assert.AreEqual("Flow", form.AN2_E_Channel_Name2.Text)
            form.Current_I9_Transformer_Ratio2.Text = "100:5"
            Assert.AreEqual("100:5", form.Current_I9_Transformer_Ratio.Text)
            form.Current_Transformer_Ratio2.Text = "200:5"
            Assert.AreEqual("200:5", form.Current_Transformer_Ratio.Text)
        End Using
    End Sub

    <Test>
    Public Sub TransformerTypeAndModelGovernModelListAndRatio()
        Using form = TestSupport.NewWindow()
            ' A Flexible type disables both the model list and the ratio, and CT enables them
            ' again. Model index 2 then disables the ratio while the type stays CT.
            form.Current_I6_Transformer_Type.SelectedItem = "Flexible"
            Assert.IsFalse(form.CT_TypeD.Enabled)
            Assert.IsFalse(form.Current_I6_Transformer_Ratio.Enabled)
            form.Current_I6_Transformer_Type.SelectedItem = "CT"
            Assert.IsTrue(form.CT_TypeD.Enabled)
            Assert.IsTrue(form.Current_I6_Transformer_Ratio.Enabled)
            form.CT_TypeD.SelectedIndex = 2
            Assert.IsFalse(form.Current_I6_Transformer_Ratio.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub InputsAndDCSensorsSetTheFieldsTheyGovern()
        Using form = TestSupport.NewWindow()
            ' Connecting I2 to L2 forces I1's transformer type to CTV and locks it. Routing I2
            ' back to its own terminals unlocks it.
            form.Current_I2_Input_Connected_To.SelectedItem = "L2 (18)"
            Assert.AreEqual("CTV", form.Current_I1_Transformer_Type.SelectedItem)
            Assert.IsFalse(form.Current_I1_Transformer_Type.Enabled)
            form.Current_I2_Input_Connected_To.SelectedItem = "I2 (3,4)"
            Assert.IsTrue(form.Current_I1_Transformer_Type.Enabled)

            ' The DC sensor fixes I4's range at 100 A and locks it. Disabling the sensor list
            ' alone frees the range, so the lock follows the list's Enabled state as well as its
            ' selection.
            form.DCCurrSensor34.SelectedItem = "DC 100 A"
            Assert.AreEqual("100 A", form.Current_I4_Range.SelectedItem)
            Assert.IsFalse(form.Current_I4_Range.Enabled)
            form.DCCurrSensor34.Enabled = False
            Assert.IsTrue(form.Current_I4_Range.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub CalibrationPageAndChannelPageHoldOneSetting()
        Using form = TestSupport.NewWindow()
            ' The calibration setting joins serial, module and channel with commas. Editing any
            ' piece rebuilds it, and writing the setting splits it back into the three controls.
            form.ConfigTab.SelectedTab = form.pgeACC
            form.I3SN.Text = "E3001234"
            form.I3Mod.SelectedItem = "CT module"
            form.I3Ch.SelectedItem = "2"
            Assert.AreEqual("E3001234,CT module,2", form.Current_I3_calibration_SN.Text)

            form.Current_I5_calibration_SN.Text = "E3005555,DC module,4"
            Assert.AreEqual("E3005555", form.I5SN.Text)
            Assert.AreEqual("DC module", form.I5Mod.SelectedItem)
            Assert.AreEqual("4", form.I5Ch.SelectedItem)

            ' A serial not of the probes' form is flagged when the field is left.
            form.Activate()
            form.I3SN.Enabled = True
            form.I3SN.Text = "X300"
            form.I3SN.Focus()
            form.I5SN.Enabled = True
            form.I5SN.Focus()
            Application.DoEvents()
            ' The malformed serial still reaches the joined setting; only the ErrorProvider
            ' message flags it.
            Assert.AreEqual("X300,CT module,2", form.Current_I3_calibration_SN.Text)
            StringAssert.Contains("followed by 7 digits", form.ErrorProvider1.GetError(form.I3SN))
        End Using
    End Sub

End Class
