''' <summary>
''' Tests the event and relay options. Ticking a channel's event box or a sub-box enables its relay
''' or threshold fields, and unticking disables or clears them. The relay clear button and the model
''' radio buttons decide which relay boxes show. Order matters throughout, because a handler runs
''' only when a value changes. So several boxes are ticked and then unticked before the state being
''' checked is reached.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class EventOptionTests

    <Test>
    Public Sub CurrentI7EventsOfferItsRelaysAndUntickingClearsThem()
        Using form = TestSupport.NewWindow()
            ' rdNorreLor3R is selected first; the model test below shows relay boxes beyond the
            ' first only for it and rdNorreLor3VR. Unticking the events is expected both to
            ' disable the relay group and to untick RI72 within it.
            form.rdNorreLor3R.Checked = True
            form.Current_I7_Events.Checked = True
            Assert.IsTrue(form.Trigger_Relay_On_I7_Current.Enabled)
            form.RI72.Checked = True
            form.Current_I7_Events.Checked = False
            Assert.IsFalse(form.Trigger_Relay_On_I7_Current.Enabled)
            Assert.IsFalse(form.RI72.Checked)
        End Using
    End Sub

    <Test>
    Public Sub ClearAllRelaysUnticksEveryRelayBox()
        Using form = TestSupport.NewWindow()
            form.rdNorreLor3VR.Checked = True
            ' The relay page is shown so btnRLY1 can be selected, because Button.PerformClick
            ' raises no Click otherwise.
            form.ConfigTab.SelectedTab = form.pgeRelay
            form.RDip1.Checked = True
            form.RI74.Checked = True
            form.btnRLY1.PerformClick()
            Assert.IsFalse(form.RDip1.Checked)
            Assert.IsFalse(form.RI74.Checked)
        End Using
    End Sub

    <Test>
    Public Sub OnlyTheRModelsShowRelaysTwoToFourAndTheirLatchingFrame()
        Using form = TestSupport.NewWindow()
            form.ConfigTab.SelectedTab = form.pgeRelay
            ' Visible is False on a hidden page or tab, so both the relay page and RelayTab 0 are
            ' selected before any Visible check. Each failure names its model.
            form.RelayTab.SelectedIndex = 0
            For Each model As RadioButton In {form.rdNorreLor3R, form.rdNorreLor3VR}
                model.Checked = True
                Assert.IsTrue(form.RDip4.Visible AndAlso form.RDip2.Visible AndAlso form.gbRelayConf.Visible, model.Name)
            Next
            form.RDip3.Checked = True
            ' RDip3 was ticked under an R model, so each other model must hide it, untick it and
            ' hide the latching frame, while RDip1 stays visible.
            For Each model As RadioButton In {form.rdNorreLor3, form.rdNorreLor3E, form.rdNorreLor3V, form.rdNorreLor3LV, form.rdNorreLorVFD, form.rd14Channels}
                model.Checked = True
                Assert.IsTrue(form.RDip1.Visible, model.Name)
                Assert.IsFalse(form.RDip3.Visible OrElse form.gbRelayConf.Visible OrElse form.RDip3.Checked, model.Name)
            Next
        End Using
    End Sub

    <Test>
    Public Sub OverUnderAndInrushBoxesEnableTheirThresholds()
        Using form = TestSupport.NewWindow()
            For Each channel As CheckBox In {form.Current_I7_Events, form.Earth_Current_Events, form.Current_I12_Events}
                channel.Checked = True
            Next
            ' Each sub-box maps to the threshold fields it governs. The parent channel boxes were
            ' ticked above so the sub-boxes are active, and each pair is checked with no field
            ' enabled and then with all of them enabled.
            Dim cases As New Dictionary(Of CheckBox, Control()) From {
                {form.Over_I7_Events, {form.Current_I7_Level_Threshold_In_Amps, form.Current_I7_Level_Hysteresis_In_Amps}},
                {form.Under_Earth_Events, {form.Earth_Current_Low_Threshold_In_Amps}},
                {form.Inrush_I12_Events, {form.Current_I12_Inrush_Threshold_In_Amps, form.Current_I12_Inrush_Threshold_In_Cycles}}}
            For Each item In cases
                item.Key.Checked = True
                item.Key.Checked = False
                Assert.IsFalse(item.Value.Any(Function(c) c.Enabled), item.Key.Name)
                item.Key.Checked = True
                Assert.IsTrue(item.Value.All(Function(c) c.Enabled), item.Key.Name)
            Next
        End Using
    End Sub

    <Test>
    Public Sub TickingAChannelsEventsAgainEnablesOnlyTheThresholdsOfItsTickedBoxes()
        Using form = TestSupport.NewWindow()
            form.Phase_Current_Events.Checked = True
            form.Over_Phase_Events.Checked = True
            form.Under_Phase_Events.Checked = False
            form.Inrush_Phase_Events.Checked = False
            ' Toggling the channel's own box re-runs its handler, which must enable only the Over
            ' thresholds, since Under and Inrush are unticked.
            form.Phase_Current_Events.Checked = False
            form.Phase_Current_Events.Checked = True
            Assert.IsTrue(form.Phase_Current_Level_Threshold_In_Amps.Enabled)
            Assert.IsFalse(form.Phase_Current_Low_Threshold_In_Amps.Enabled OrElse form.Phase_Current_Inrush_Threshold_In_Amps.Enabled OrElse form.Phase_Current_Inrush_Threshold_In_Cycles.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub RelayModuleParameterEnablesItsRelayFields()
        Using form = TestSupport.NewWindow()
            Dim fields() As Control = {form.RM8_P1_R03_Threshold, form.RM8_P1_R03_Hysteresis, form.RM8_P1_R03_Trigger_Condition, form.RM8_P1_R03_Enable_Latching, form.RM8_P1_R03_Normal_State}
            ' Parameter index 1 enables all five relay fields, and index 0 disables them all.
            form.RM8_P1_R03_Parameter.SelectedIndex = 1
            Assert.IsTrue(fields.All(Function(c) c.Enabled))
            form.RM8_P1_R03_Parameter.SelectedIndex = 0
            Assert.IsFalse(fields.Any(Function(c) c.Enabled))
        End Using
    End Sub

End Class
