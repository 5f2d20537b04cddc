''' <summary>
''' Opening setup files (the public OpenFile, as the start does) and saving them back (mSave).
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SetupFileTests

    ''' <summary>
    ''' A file made from the embedded template with the given values changed; the model line
    ''' replaced where one is given.
    ''' </summary>
    Private Shared Function MakeFile(template As String, changes As Dictionary(Of String, String), Optional modelLine As String = Nothing) As String
        ' Reads the named template from the assembly's embedded resources line by line, so every
        ' line keeps its order, and sections and comments pass through unchanged unless a change
        ' or the model line applies to them.
        Dim lines As New List(Of String)
        Using reader As New IO.StreamReader(GetType(PelteMex.Config).Assembly.GetManifestResourceStream("PelteMex." & template))
            Do While reader.Peek() >= 0
                Dim line As String = reader.ReadLine()
                ' Split takes the text before the first "=", so a line with no "=" (header,
                ' comment, blank) becomes its own key and is changed only if changes holds that
                ' whole line as a key.
                Dim key As String = line.Split("="c)(0)
                ' Only the value is replaced and the template's key is kept, so a key in changes
                ' that the template lacks changes nothing and adds no line.
                If changes.ContainsKey(key) Then line = key & "=" & changes(key)
                ' When lines.Count is 2 the third template line is being read, and it is replaced
                ' by modelLine even if a change has just rewritten it.
                If lines.Count = 2 AndAlso modelLine IsNot Nothing Then line = modelLine
                lines.Add(line)
            Loop
        End Using
        ' Each call gets a fresh GUID name, so two calls with the same arguments give two separate
        ' files with the same content; this gives a clean reference copy after the form has saved
        ' over the first file.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ini")
        IO.File.WriteAllLines(path, lines)
        Return path
    End Function

    ''' <summary>
    ''' "Section/Key" to value for the key lines of a file.
    ''' </summary>
    Private Shared Function Values(path As String) As Dictionary(Of String, String)
        ' Lines are sorted by their first character: "[" starts a section, ";" marks a comment,
        ' and any other line containing "=" becomes an entry keyed as Section/Key.
        Dim result As New Dictionary(Of String, String)
        ' Keys that come before any header get keys starting with "/", because section starts
        ' empty.
        Dim section As String = ""
        For Each line As String In IO.File.ReadAllLines(path)
            If line.StartsWith("[") Then
                ' Trim strips every leading and trailing bracket, so "[Analog_Channel_Setup]"
                ' becomes "Analog_Channel_Setup".
                section = line.Trim("[]".ToCharArray())
            ElseIf line.Contains("=") AndAlso Not line.StartsWith(";") Then
                ' The split is at the first "=", so later equals signs stay in the value; a
                ' repeated Section/Key keeps the last value, because the assignment overwrites.
                result(section & "/" & line.Substring(0, line.IndexOf("="))) = line.Substring(line.IndexOf("=") + 1)
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' The check runs one way only: each entry of the reference file must appear with the same text
    ''' in the saved file, and extra entries in the saved file pass.
    ''' </summary>
    Private Shared Sub AssertSameValues(opened As String, saved As String)
        Dim before = Values(opened)
        Dim after = Values(saved)
        For Each pair In before
            ' Passing the key as the message makes a failure name the entry that was lost or
            ' changed.
            Assert.IsTrue(after.ContainsKey(pair.Key), pair.Key)
            Assert.AreEqual(pair.Value, after(pair.Key), pair.Key)
        Next
    End Sub

    ''' <summary>
    ''' Opening under a comma culture and saving must give back every changed value; the form shows
    ''' decimal commas while the saved file is compared as text with a fresh template copy that uses
    ''' points.
    ''' </summary>
    <Test>
    Public Sub SaveWritesBackEveryValueOpened()
        ' One value unlike the default in every section, in the forms a user writes by hand.
        Dim changes As New Dictionary(Of String, String) From {
            {"Location_Name", "Plant 7"}, {"NorreLor_Secondary_Language", "French"}, {"GNSS_Constellations", "GPS,Galileo"}, {"Time_Zone_Region", "Europe/Paris"}, {"Time_Zone", "CET-1CEST"}, {"Offset_From_UTC_In_Hours", "1"},
            {"Current_I2_Input_Connected_To", "I3"}, {"AN1_E_Channel_Name", "Tank level"}, {"AN8-2_Channel_Name", "Flow"},
            {"Name_of_1Phase_Load_4", "Pump"}, {"Enable_3Phase_Group_on_6_7_8", "ON"}, {"Name_of_3Phase_Load_on_6_7_8", "Chiller"},
            {"Current_I1_associated_to_Voltage", "L2"}, {"Current_I4_associated_to_Voltage", "L2-L3"},
            {"Energy_Metering_Interval_in_Minutes", "5"}, {"Recorded_Samples_Per_Cycle", "128"}, {"Phase_To_Neutral_Dip_Threshold_In_Percent", "87.5"},
            {"Neutral_Current_Level_Threshold_In_Amps", "7.5"}, {"Enable_DIG1_Low_Event", "ON"}, {"AN8-1_Swell_Threshold", "4.25"}, {"Probe_A_Seismic_Threshold_in_g", "0.35"},
            {"Trigger_Relay_On_Dip", "1,3"}, {"Relay_2_Normal_State", "Normally_Closed"}, {"Max_Flicker_of_Interest", "2.5"}, {"Voltage_2_Label", "Genset"},
            {"Voltage_Harmonics_Unit", "Percent_of_Fundamental_and_THD"}, {"Mains_Signaling_Channel", "L2"}, {"IP_Address", "192.168.1.50"},
            {"Email_To_1", "ops@example.com"}, {"Modbus_TCP_port", "1502"}, {"Enable_Firewall", "ON"}, {"IoT_Method", "HTTP"},
            {"Report_Template", "EN50160_Med_Voltage_Sync"}, {"VFD_Set_2", "ON"}}
        ' Save overwrites this path, so the same changes are used again at the end to rebuild the
        ' expected file.
        Dim path As String = MakeFile("SetupX6a.ini", changes)
        ' A decimal comma shows on the form; the file keeps the point.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE uses a comma as its decimal separator, so 87.5 in the file must appear as "87,5"
        ' and still be saved as "87.5".
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Using form = TestSupport.NewWindow()
                form.OpenFile(path, "")
                ' Each value shows on its page.
                Assert.AreEqual("Plant 7", form.Location_Name.Text)
                ' The time-zone region is checked by its list position, not by its text.
                Assert.AreEqual(6, form.Time_Zone_Region.SelectedIndex)
                Assert.AreEqual("I3 (5,6)", form.Current_I2_Input_Connected_To.Text)
                ' The current-to-voltage associations for I1 and I4 appear as radio buttons, so
                ' only their checked state is asserted.
                Assert.IsTrue(form.I1L2.Checked)
                Assert.IsTrue(form.I4I2.Checked)
                Assert.IsTrue(form.Enable_3Phase_Group_on_6_7_8.Checked)
                Assert.AreEqual("Pump", form.Name_of_1Phase_Load_4.Text)
                ' The one key Enable_DIG1_Low_Event=ON is expected to tick the events box and set
                ' the normal-state list to index 1.
                Assert.IsTrue(form.Enable_DIG1_Events.Checked)
                Assert.AreEqual(1, form.DIG1_Normal_State.SelectedIndex)
                ' The list "1,3" must tick relay boxes 1 and 3 and leave box 2 clear.
                Assert.IsTrue(form.RDip1.Checked AndAlso form.RDip3.Checked AndAlso Not form.RDip2.Checked)
                ' "Normally_Closed" shows as "NC", and the IoT method value shows under a
                ' different label, so file words and displayed text are mapped in both directions.
                Assert.AreEqual("NC", form.Relay_2_Normal_State.Text)
                ' The up-down's Value is a Decimal, so comparing with 0.35D does not depend on the
                ' culture.
                Assert.AreEqual(0.35D, form.Probe_A_Seismic_Threshold_in_g.Value)
                Assert.AreEqual("CydaTra Datalake", form.IoT_Method.Text)
                Assert.AreEqual("87,5", form.Phase_To_Neutral_Dip_Threshold_In_Percent.Text)
                Assert.AreEqual("2,5", form.Max_Flicker_of_Interest.Text)
                ' Save runs while the culture is still German, so the file must be written with
                ' points even under comma formatting.
                form.mSave.PerformClick()
            End Using
        Finally
            ' The culture is restored in Finally so that a failed assertion does not leave de-DE
            ' on this thread for later tests.
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        AssertSameValues(MakeFile("SetupX6a.ini", changes), path)
    End Sub

    <Test>
    Public Sub SaveIsGreyedUntilAFileIsOpen()
        ' An empty change set gives an unaltered copy of the template.
        Dim path As String = MakeFile("Setup6a.ini", New Dictionary(Of String, String))
        Using form = TestSupport.NewWindow()
            ' Save's Enabled state is read with the File menu open, once before a file is opened
            ' and once after.
            form.FileToolStripMenuItem.ShowDropDown()
            Assert.IsFalse(form.mSave.Enabled)
            form.FileToolStripMenuItem.HideDropDown()
            form.OpenFile(path, "")
            form.FileToolStripMenuItem.ShowDropDown()
            Assert.IsTrue(form.mSave.Enabled)
            form.FileToolStripMenuItem.HideDropDown()
        End Using
    End Sub

    <Test>
    Public Sub TheModelLineSelectsTheModelAndIsWrittenBack()
        ' The third line becomes a model comment, and the form must pick the model radio button
        ' from that text alone.
        Dim path As String = MakeFile("Setup6a.ini", New Dictionary(Of String, String), "; NorreLor 3e setup, firmware version 3.5")
        Using form = TestSupport.NewWindow()
            form.OpenFile(path, "")
            Assert.IsTrue(form.rdNorreLor3E.Checked)
            form.mSave.PerformClick()
        End Using
        ' Exactly one line containing "version" after saving shows the model line was written
        ' once, not added next to the template's own line.
        Assert.AreEqual(1, IO.File.ReadAllLines(path).Count(Function(l) l.Contains("version")))
        StringAssert.Contains("NorreLor 3e setup", IO.File.ReadAllLines(path).First(Function(l) l.Contains("version")))
    End Sub

    <Test>
    Public Sub EachCurrentChannelOffersItsEventBoxesAsTheFileSetsItsEvents()
        ' Phase events on, over-phase events off and earth events off set up a mixed case for the
        ' enabling rules.
        Dim path As String = MakeFile("Setup6a.ini", New Dictionary(Of String, String) From {{"Phase_Current_Events", "ON"}, {"Over_Phase_Events", "OFF"}, {"Earth_Current_Events", "OFF"}})
        Using form = TestSupport.NewWindow()
            form.OpenFile(path, "")
            ' With earth events off, all three earth controls must be disabled; with phase events
            ' on but over-phase off, the under-phase box and low threshold are enabled and the
            ' level threshold is not.
            Assert.IsFalse(form.Over_Earth_Events.Enabled OrElse form.Inrush_Earth_Events.Enabled OrElse form.Trigger_Relay_On_Earth_Current.Enabled)
            Assert.IsTrue(form.Under_Phase_Events.Enabled AndAlso form.Phase_Current_Low_Threshold_In_Amps.Enabled)
            Assert.IsFalse(form.Phase_Current_Level_Threshold_In_Amps.Enabled)
        End Using
    End Sub

    <Test>
    Public Sub APQEdgeFileOpensOnlyOnYesAndAnEmptyFileOrAValueTheFormCannotTakeShowsTheError()
        ' The model line marks the file as the edge kind, which makes OpenFile ask a question
        ' before it loads anything.
        Dim edge As String = MakeFile("Setup6a.ini", New Dictionary(Of String, String) From {{"Location_Name", "Edge site"}}, "; PQ Edge setup, firmware version 3.5")
        Using form = TestSupport.NewWindow()
            form.Location_Name.Text = "Before"
            ' Answering No must raise exactly one dialog and load nothing: the earlier text stays
            ' and the status label stays empty.
            Dim asked = TestSupport.Answering(DialogResult.No, Sub() form.OpenFile(edge, ""))
            Assert.AreEqual(1, asked.Count)
            Assert.AreEqual("Before", form.Location_Name.Text)
            Assert.AreEqual("", form.myStatusLabel1.Text)
            TestSupport.Answering(DialogResult.Yes, Sub() form.OpenFile(edge, ""))
            Assert.AreEqual("Edge site", form.Location_Name.Text)

            ' GetTempFileName creates a zero-byte file; its error form is still open after
            ' OpenFile returns, so it is found among the open forms rather than through Answering.
            Dim empty As String = IO.Path.GetTempFileName()
            form.OpenFile(empty, "")
            Dim shown = Application.OpenForms.OfType(Of PelteMex.ErrorMsg).Single()
            Assert.AreEqual("Setup File Is empty", shown.Label1.Text)
            ' The error window is closed so it does not stay open while the next file is read.
            shown.Close()

            ' A word where an up-down needs a number is named.
            Dim wrong As String = MakeFile("Setup6a.ini", New Dictionary(Of String, String) From {{"Snapshot_Trigger_Hour", "noon"}})
            ' A non-numeric value for an up-down key must raise one modal message, answered OK,
            ' and its text must include the whole offending key=value line.
            Dim told = TestSupport.Answering(DialogResult.OK, Sub() form.OpenFile(wrong, ""))
            Assert.AreEqual(1, told.Count)
            StringAssert.Contains("Snapshot_Trigger_Hour=noon", told(0))
        End Using
    End Sub

    <Test>
    Public Sub ASynchrophasorFileSavesThroughTheTemplateOfItsKind()
        ' Two synchrophasor templates are run; the expected results below treat only the second as
        ' low latency with an analog channel section.
        For Each template As String In {"Setup_HA3.ini", "SetupX_LL3.ini"}
            Dim changes As New Dictionary(Of String, String) From {{"Station_Name", "Substation 4"}, {"PMU_L2_E_CHANNEL_FILTER", "Low pass 1 kHz"}}
            ' A ratio containing a decimal point and a colon is added only for the low-latency
            ' template, and AssertSameValues later requires it back unchanged.
            If template = "SetupX_LL3.ini" Then changes("AN2_E_Channel_Ratio") = "2.5:1"
            Dim path As String = MakeFile(template, changes)
            ' NewWindow(True) passes pmu=True to the window's constructor, building it for
            ' synchrophasor files.
            Using form = TestSupport.NewWindow(True)
                form.OpenFile(path, "")
                ' The expected value is the Boolean result of the template comparison, and the
                ' template name is the message, so a failure shows which pass broke.
                Assert.AreEqual(template = "SetupX_LL3.ini", form.rdLowLatency.Checked, template)
                Assert.AreEqual("Substation 4", form.Station_Name.Text)
                form.mSave.PerformClick()
            End Using
            AssertSameValues(MakeFile(template, changes), path)
            ' The saved file must contain the analog channel section exactly when the low-latency
            ' template was opened, so saving follows the template of the opened kind.
            Assert.AreEqual(template = "SetupX_LL3.ini", IO.File.ReadAllLines(path).Contains("[Analog_Channel_Setup]"), template)
        Next
    End Sub

End Class
