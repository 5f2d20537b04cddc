' Handles the Config form's File, Help and Print menu actions: it opens a setup INI into the
' form's controls, saves the controls back out through an embedded template, and previews or
' prints the selected tab. Opening reads every line and resets the calibration controls. It then
' infers the device model and firmware from the first line containing "version" and hands the
' lines to ReadSetup. Saving validates each tab, picks a template through SelectSetup, fills it
' with WriteSetup and writes it after a two-line header. myStatusLabel1 carries the current path
' with an "Editing " prefix, and open, save and the File menu's Save state all read it.
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Reflection
Imports System.IO.Ports
Imports System.Windows.Forms
Imports System.Threading
Imports Microsoft.Win32
Imports PelteMex.Constants
Imports System.Linq
Imports System.Data.SqlTypes
Imports System.Drawing.Printing
Partial Public Class Config
    Inherits System.Windows.Forms.Form

#Region "Members"

    ''' <summary>
    ''' mnuSave_Click reads this right after calling tabPages_Leave for a page, and resets it to
    ''' False when it is set.
    ''' </summary>
    Private tabLeaveFlag As Boolean 'True indicates a failed entry.
    ''' <summary>
    ''' Parallel to moduleCbox: SetCurrentCalibration walks SNTbox by index and touches moduleCbox
    ''' at the same index, so moduleCbox needs at least as many entries.
    ''' </summary>
    Private SNTbox() As System.Windows.Forms.TextBox
    Private moduleCbox() As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds one entry per Time_Zone_Region item, at the same index; changeTimeZone maps between
    ''' the two by position.
    ''' </summary>
    Private TimezonesSubList As ArrayList
    ''' <summary>
    ''' Empty until a page setup is confirmed, then exactly five entries in order: margins, paper
    ''' size, landscape flag, printer name, print range. Preview uses indexes 0 to 2 only when the
    ''' count is five.
    ''' </summary>
    Private printSettings As List(Of Object)
#End Region

#Region "Controls"
    Friend WithEvents cboFirm As System.Windows.Forms.ComboBox
    Friend WithEvents treeConfig As System.Windows.Forms.TreeView
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents mSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents myStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SynchrophasorMode As System.Windows.Forms.CheckBox
    Friend WithEvents GNSS_Constellations As TextBox
#End Region

#Region "Timezone functions"

    ''' <summary>
    ''' With isRead True, this selects the region whose position in TimezonesSubList matches value
    ''' and enables the combo; an unknown value leaves the selection and enabled state unchanged.
    ''' With isRead False, it writes the selected region's entry back through value, which needs a
    ''' selection of 0 or more.
    ''' </summary>
    Private Sub changeTimeZone(ByVal isRead As Boolean, ByRef value As String)
        If isRead = True Then
            Dim index As Integer
            index = TimezonesSubList.IndexOf(value)
            If index <> -1 Then
                Time_Zone_Region.SelectedIndex = index
                Time_Zone_Region.Enabled = True

            End If

        Else
            value = TimezonesSubList(Time_Zone_Region.SelectedIndex)
        End If
    End Sub


#End Region

#Region "File - Open/Save/Print"
    ''' <summary>
    ''' Returns the calibration controls to a blank state before a file is parsed: serial boxes
    ''' emptied, module combos on their first item, module and serial controls disabled, and
    ''' calibration unchecked. openSetup is set True here; OpenFile sets it back to False when the
    ''' user declines a PQ Edge file or the file is empty.
    ''' </summary>
    Private Sub SetCurrentCalibration()

        For i As Integer = 0 To SNTbox.Count - 1
            SNTbox(i).Text = ""
            If moduleCbox(i).SelectedIndex <> 0 Then
                moduleCbox(i).SelectedIndex = 0
            End If
        Next
        enable_disable_Obj(False, I0Mod, I0SN, I0Ch, I1lb, I1Mod, I1SN, I2lb, I2Mod, I2SN, I3lb, I3Mod,
        I3SN, I4lb, I4Mod, I4SN, I5lb, I5Mod, I5SN, I6lb, I6Mod, I6SN, I7lb, I7Mod, I7SN, I8lb, I8Mod, I8SN)
        openSetup = True
        chkCalibration1.Checked = False


    End Sub

    Private Sub mOpen_Click(sender As System.Object, e As System.EventArgs)

        Dim MyDocuments As String
        MyDocuments = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        ' A cleared status label means no current file, so the dialog falls back to My Documents.
        If OpenFileDialog1.InitialDirectory = Nothing OrElse myStatusLabel1.Text = "" Then
            OpenFileDialog1.InitialDirectory = MyDocuments
        Else
            ' Later opens start in the folder of the path shown in the status label, with the
            ' "Editing " prefix removed.
            OpenFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(Replace(myStatusLabel1.Text, "Editing ", ""))
        End If

        OpenFileDialog1.Title = "Select a File Setup.ini"
        OpenFileDialog1.FileName = ""
        'Only These extensions will be accepted.
        OpenFileDialog1.Filter = "INI Files (*.ini)|*.ini"


        ' Cancel leaves every control as it was; only a chosen file resets the CT type combos to
        ' their first item before loading.
        If (OpenFileDialog1.ShowDialog() = DialogResult.Cancel) Then
            Exit Sub
        Else
            CT_TypeA.SelectedIndex = 0
            CT_TypeB.SelectedIndex = 0
            CT_TypeC.SelectedIndex = 0
            CT_TypeD.SelectedIndex = 0
            CT_TypeE.SelectedIndex = 0
            CT_TypeF.SelectedIndex = 0
            ' An empty NorreLorType makes OpenFile infer the model from the file's version line.
            OpenFile(OpenFileDialog1.FileName, "")
            setNumericBoxesType(cboFirm.SelectedIndex)
            SetObjVisibilityAfterSetup()
            ' OpenFile clears Time_Zone_Region to -1 first, so -1 here means loading selected no
            ' region; the fallback derives one from the time zone text and UTC offset.
            If Time_Zone_Region.SelectedIndex = -1 Then
                setTimeZone(Time_Zone.Text, Offset_From_UTC_In_Hours.SelectedIndex)
            End If


        End If

    End Sub

    ''' <summary>
    ''' Loads a setup file or a synchrophasor parameter file into the form. When filename does not
    ''' exist, only the status label, wait box placement and time zone reset happen, yet the label
    ''' still names the file, which enables Save.
    ''' </summary>
    Public Sub OpenFile(ByVal filename As String, ByVal NorreLorType As String)
        Dim SetupList As New ArrayList

        Dim line As String = ""
        Dim fwVersion As String = ""
        Dim AcqMode As String = "HIGH_ACCURACY"
        Dim s() As String
        Dim fileError As Boolean = False
        Dim norrelor3 As Integer = 0 '1-norrelor3e, 2-norrelor3v,3-norrelor3r,4-norrelor3vr, 5-PQub3LV
        Dim firmwareDec As Decimal = 3.5
        Dim synchDone As Boolean = False
        Dim infoMsg As New InfoMsgBox
        Dim verNumber As String = ""
        Dim firmwareInt As Integer = 3
        Dim veridx As Integer = 0
        myStatusLabel1.Text = "Editing " + IO.Path.GetFullPath(filename)
        ' Centres the wait box over the form by adding half the form size and subtracting half the
        ' box size: a 400-wide box over a 1000-wide form at X 200 lands at 200 + 500 - 200 = 500.
        PleaseWait.Location = New Point(CInt(Me.Location.X + Me.Size.Width / 2 - PleaseWait.Width / 2), CInt(Me.Location.Y + Me.Size.Height / 2 - PleaseWait.Height / 2))
        PleaseWait.Label1.Text = "Opening file.  Please wait..."
        Time_Zone_Region.SelectedIndex = -1
        If System.IO.File.Exists(filename) = True Then

            PleaseWait.Show()
            ' DoEvents lets the wait box paint before the blocking read.
            System.Windows.Forms.Application.DoEvents()
            Dim objReader As New System.IO.StreamReader(filename)
            SetupList.Clear()
            'load file to setupList array
            Do
                line = objReader.ReadLine()
                If line IsNot Nothing Then
                    SetupList.Add(line)

                End If
            Loop Until line Is Nothing
            objReader.Close()

            ' The reset comes after the read but before parsing, so every file that exists starts
            ' from blank calibration.
            SetCurrentCalibration()
            ' Even NorreLorMode values read a NorreLor setup file. Odd values read a synchrophasor
            ' parameter file, which also checks SynchrophasorMode.
            If NorreLorMode Mod 2 = 0 Then
                For i As Integer = 0 To SetupList.Count - 1
                    ' Only the first line containing "version", in any case, is used, and its last
                    ' space-separated token is the version. For "Version 3.50" that gives
                    ' fwVersion "3.50" and verNumber "50"; a token shorter than two characters
                    ' makes Substring throw.
                    If LCase(SetupList(i)).contains("version") Then
                        s = Split(SetupList(i), " ")
                        fwVersion = s.Last
                        verNumber = fwVersion.Substring(2)
                        If IsNumeric(changeDecimalPoint(fwVersion, decpoint)) Then
                            firmwareDec = changeDecimalPoint(fwVersion, decpoint)
                            veridx = verNumber
                        Else
                            ' Decimal Nothing is 0. Exit For leaves norrelor3 at 0, so the plain
                            ' NorreLor3 button is selected.
                            firmwareDec = Nothing
                            Exit For
                        End If
                        ' A non-empty NorreLorType overrides detection from the file text. "NorreLor3vr"
                        ' maps to the same code as "NorreLor3v".
                        If NorreLorType.Length > 0 Then
                            If NorreLorType = "NorreLor3e" Then
                                norrelor3 = 1
                            ElseIf NorreLorType = "NorreLor3v" Or NorreLorType = "NorreLor3vr" Then
                                norrelor3 = 2
                            ElseIf NorreLorType = "NorreLor3r" Then
                                norrelor3 = 3
                            Else
                                norrelor3 = 0
                            End If
                        Else
                            ' File-text detection matches "NorreLor 3e", "NorreLor 3r", "NorreLor
                            ' 3lv" and "PQ Edge" case-sensitively, while the 3v test lowercases
                            ' the line, so any casing of "norrelor 3v", 3vr included, gives 2.
                            ' Only this path can yield -1, which triggers the PQ Edge confirmation
                            ' below.
                            If SetupList(i).ToString.Contains("NorreLor 3e") Then
                                norrelor3 = 1
                            ElseIf SetupList(i).ToString.ToLower.Contains("norrelor 3v") Or SetupList(i).ToString.Contains("NorreLor 3vr") Then
                                norrelor3 = 2
                            ElseIf SetupList(i).ToString.Contains("NorreLor 3r") Then
                                norrelor3 = 3
                            ElseIf SetupList(i).ToString.Contains("NorreLor 3lv") Then
                                norrelor3 = 5
                            ElseIf SetupList(i).ToString.Contains("PQ Edge") Then
                                norrelor3 = -1
                            Else
                                norrelor3 = 0
                            End If
                        End If

                        Exit For
                    End If
                Next

                ' With no version line at all, norrelor3 stays 0 and firmwareDec stays 3.5, so the
                ' plain rdNorreLor3 button is checked and cboFirm later goes to index 6.
                If norrelor3 = 1 Then
                    rdNorreLor3E.Checked = True
                ElseIf norrelor3 = 2 Then
                    rdNorreLor3V.Checked = True
                ElseIf norrelor3 = 3 Then
                    rdNorreLor3R.Checked = True
                ElseIf norrelor3 = 4 Then
                    rdNorreLor3VR.Checked = True
                ElseIf norrelor3 = 5 Then
                    rdNorreLor3LV.Checked = True
                Else
                    rdNorreLor3.Checked = True
                End If
            Else
                'load param file
                SynchrophasorMode.Checked = True
                ' A parameter file with an Analog_Channel_Setup section is treated as low latency
                ' with model 2; otherwise it is high accuracy with the PMU model.
                If HasSection(filename, "Analog_Channel_Setup") Then
                    AcqMode = "LOW_LATENCY"
                    uPMU_Model = 2
                Else
                    AcqMode = "HIGH_ACCURACY"
                    uPMU_Model = EnumNorreLor.PMU
                End If


                For i As Integer = 0 To SetupList.Count - 1
                    If LCase(SetupList(i)).contains("version") And Not synchDone Then
                        s = Split(SetupList(i), " ")
                        fwVersion = s.Last
                        verNumber = fwVersion.Substring(2)
                        ' Unlike the NorreLor branch, the token is tested with IsNumeric as
                        ' written. A non-numeric token sets firmwareDec to 0, so the firmware and
                        ' acquisition-mode selection below is skipped.
                        If IsNumeric(fwVersion) Then
                            firmwareDec = changeDecimalPoint(fwVersion, decpoint)
                            veridx = verNumber
                        Else
                            firmwareDec = Nothing
                        End If
                        synchDone = True
                        Exit For
                    End If
                Next
            End If
            ' By this point the calibration controls are already reset and rdNorreLor3 is checked.
            ' Answering No leaves them that way, ends the opening state and clears the status
            ' label, which also disables Save in mnuFile_Click.
            If norrelor3 = -1 Then
                Dim infomsg2 = New InfoMsgBox
                infomsg2.Label1.Text = "You are about to open And edit a configuration (setup.ini)" + vbNewLine +
                             "applicable to a PQ Edge." + vbNewLine + "Do you want to continue?"
                infomsg2.ShowDialog()
                If infomsg2.DialogResult = DialogResult.No Then
                    openSetup = False
                    myStatusLabel1.Text = ""
                    PleaseWait.Close()
                    Exit Sub
                End If
            End If

            ' An empty file shows a non-modal error, and the controls stay reset; the opening
            ' state ends.
            If SetupList.Count > 0 Then

                ' Firmware 3 or newer picks the firmware entry: index 6 for NorreLor files, and
                ' index 3 for parameter files plus the acquisition radio and PMU_Measurement_Mode
                ' item that match AcqMode. Below 3, cboFirm keeps whatever it held.
                If firmwareDec >= 3 Then
                    If NorreLorMode Mod 2 = 0 Then
                        cboFirm.SelectedIndex = 6
                    Else

                        cboFirm.SelectedIndex = 3
                        If AcqMode = "HIGH_ACCURACY" Then
                            rdHighAccuracy.Checked = True
                            PMU_Measurement_Mode.SelectedIndex = 0
                        Else
                            rdLowLatency.Checked = True
                            PMU_Measurement_Mode.SelectedIndex = 1

                        End If
                    End If


                End If
                ' Runs after the model radio and cboFirm are set, and receives every raw line, the
                ' version line included.
                ReadSetup(SetupList, True)


            Else

                ErrorMsg.Location = New Point(CInt(Me.Location.X + Me.Width / 2 - ErrorMsg.Width / 2), CInt(Me.Location.Y + Me.Height / 2 - ErrorMsg.Height / 2))
                ErrorMsg.Label1.Text = "Setup File Is empty"
                ErrorMsg.Show()
                openSetup = False
            End If

            PleaseWait.Close()


        End If


    End Sub

    ''' <summary>
    ''' Save is enabled only while the status label holds a path. OpenFile and Save As set that
    ''' path, and a declined PQ Edge open clears it.
    ''' </summary>
    Private Sub mnuFile_Click(sender As Object, e As EventArgs)
        mSave.Enabled = False

        If myStatusLabel1.Text.Length = 0 Then
            mSave.Enabled = False
        Else
            mSave.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Shared by Save and Save As. Each tab page is passed to tabPages_Leave as the sender, and the
    ''' first page that raises tabLeaveFlag stops the save. The tree node keyed by that page's Name
    ''' is then selected.
    ''' </summary>
    Private Sub mnuSave_Click(sender As Object, e As EventArgs)
        For Each page As TabPage In ConfigTab.TabPages
            tabPages_Leave(page, Nothing)
            If tabLeaveFlag = True Then
                MsgBox("Please fix entries In " & page.Text & " section", MsgBoxStyle.Exclamation)
                tabLeaveFlag = False
                treeConfig.SelectedNode = treeConfig.Nodes.Item(page.Name)
                Exit Sub
            End If
        Next

        ' sender.name is late-bound; only the item named mSave writes to the current path without
        ' a dialog.
        If sender.name = "mSave" Then
            SaveFile(myStatusLabel1.Text.Replace("Editing ", ""), True)
        Else
            SaveFile(myStatusLabel1.Text.Replace("Editing ", ""), False)
        End If

    End Sub

    ''' <summary>
    ''' Writes the form's current values to filename through a resource template. isSave True writes
    ''' straight to filename, while False asks for a destination first and, on OK, makes it the
    ''' current file. Cancelling the dialog writes nothing. Any exception is shown in an error box,
    ''' and the wait box is closed either way.
    ''' </summary>
    Private Sub SaveFile(ByRef filename As String, ByVal isSave As Boolean)
        Dim SetupList As New ArrayList
        Dim setupArray As New ArrayList
        Dim Saveflag As Boolean = False
        Dim isSpecialSetup As Boolean = False

        Try


            PleaseWait.Location = New Point(CInt(Me.Location.X + Me.Size.Width / 2 - PleaseWait.Width / 2), CInt(Me.Location.Y + Me.Size.Height / 2 - PleaseWait.Height / 2))
            PleaseWait.Label1.Text = "Saving file.  Please wait..."

            'Setup.ini file not found
            If filename.Length = 0 Then
                ' With no current file, the default is Setup.ini in My Documents, which is also
                ' the name the Save As dialog proposes.
                filename = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Setup.ini"
            End If

            If isSave = True Then
                Saveflag = True
            Else
                SaveFileDialog1.Title = "Specify Destination Filename"
                SaveFileDialog1.Filter = "INI Files(*.ini)|*.ini"
                SaveFileDialog1.FilterIndex = 1
                SaveFileDialog1.RestoreDirectory = True
                SaveFileDialog1.OverwritePrompt = True
                SaveFileDialog1.FileName = My.Computer.FileSystem.GetName(filename)
                If (SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                    filename = SaveFileDialog1.FileName
                    ' The path is stored without the "Editing " prefix; the Replace calls
                    ' elsewhere leave such text unchanged.
                    myStatusLabel1.Text = SaveFileDialog1.FileName
                    Saveflag = True

                End If
            End If


            If Saveflag = True Then


                PleaseWait.Show()
                System.Windows.Forms.Application.DoEvents()
                ' The V and VR models need DefEnergy run before the template is written out.
                If rdNorreLor3V.Checked = True Or rdNorreLor3VR.Checked = True Then
                    'request requirement 001
                    DefEnergy(rdNorreLor3V.Checked, rdNorreLor3VR.Checked, True)
                End If

                setupArray.Clear()
                SetupList.Clear()

                ' A GNSS_Constellations tag in setupTags makes SelectSetup use the "X" templates.
                If setupTags.ContainsKey("NorreLor_Information/GNSS_Constellations") Then
                    isSpecialSetup = True
                End If

                ' Only mode 4 with the QubeScan IoT method passes False, which drops the "b"
                ' template suffix.
                If NorreLorMode = 4 AndAlso (IoT_Method.SelectedItem = "QubeScan") Then
                    setupArray = SelectSetup(cboFirm.SelectedIndex, False, isSpecialSetup)
                Else
                    setupArray = SelectSetup(cboFirm.SelectedIndex, True, isSpecialSetup)
                End If


                ' WriteSetup fills SetupList from the template, and the file itself is not touched
                ' until the writer opens below.
                WriteSetup(setupArray, SetupList)
                ' The target file is truncated when the writer opens, once the template is chosen
                ' and filled in.
                Dim objWriter As New System.IO.StreamWriter(filename)
                ' Both header lines start with ";", so INI readers treat them as comments ahead of
                ' the setup content.
                objWriter.WriteLine("; ------ " & My.Application.Info.AssemblyName & String.Format(" {0}", My.Application.Info.Version.ToString()))
                objWriter.WriteLine("; ------ Date: " & Now().ToString("g"))


                For i As Integer = 0 To SetupList.Count - 1
                    objWriter.WriteLine(SetupList(i))
                Next
                objWriter.Close()
                ' Timer1 starts only after a write has completed without an exception.
                Timer1.Enabled = True
                Timer1.Start()

            End If

        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message, My.Application.Info.Title & " " & My.Application.Info.Version.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        PleaseWait.Close()

    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
#End Region

#Region "Printing"

    Private Sub mnuAbout_Click(sender As Object, e As EventArgs)

        About.ShowDialog()

    End Sub

    Private Sub mnuHelp_Click(sender As Object, e As EventArgs)

        Help.Show()

    End Sub

    ''' <summary>
    ''' Margins and paper size are in hundredths of an inch, so 100 is a one-inch margin and 850 x
    ''' 1100 is 8.5 x 11 inch letter. These defaults, in landscape, apply until a page setup is
    ''' confirmed.
    ''' </summary>
    Private Sub mnuPrintPreview_Click(sender As System.Object, e As System.EventArgs)
        Dim defaultMargins As Margins = New Margins(100, 100, 100, 100)
        Dim defaultPaperSize As PaperSize = New PaperSize("PaperSize Letter", 850, 1100)
        PrintPreviewDialog1.Document = PrintDocument1
        If printSettings.Count = 5 Then
            PrintPreviewDialog1.Document.DefaultPageSettings.Margins = printSettings.Item(0)
            PrintPreviewDialog1.Document.DefaultPageSettings.PaperSize = printSettings.Item(1)
            PrintPreviewDialog1.Document.DefaultPageSettings.Landscape = printSettings.Item(2)
        Else
            PrintPreviewDialog1.Document.DefaultPageSettings.Margins = defaultMargins
            PrintPreviewDialog1.Document.DefaultPageSettings.PaperSize = defaultPaperSize
            PrintPreviewDialog1.Document.DefaultPageSettings.Landscape = True
        End If
        PrintPreviewDialog1.ShowDialog()
        ' Mono's preview leaves its preview controller on the document, and Print would print into it.
        PrintDocument1.PrintController = New StandardPrintController
    End Sub

    ''' <summary>
    ''' Renders the selected tab page as one image. The bitmap takes its size from the tab page at
    ''' index i, which starts at 0 and is not changed here, while the content drawn comes from the
    ''' selected tab; drawChildren gets the same bitmap at offset Point.Empty.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Static i As Integer = 0
        Dim bitMap As New Bitmap(ConfigTab.TabPages.Item(i).Width, ConfigTab.TabPages.Item(i).Height)
        Dim selectedPage As TabPage = Me.ConfigTab.SelectedTab

        selectedPage.DrawToBitmap(bitMap, selectedPage.DisplayRectangle)
        drawChildren(selectedPage, bitMap, Point.Empty)
        ' The image is placed at the top-left margin corner at its pixel size, and HasMorePages
        ' False ends the job after one page.
        e.Graphics.DrawImage(bitMap, e.MarginBounds.X, e.MarginBounds.Y, bitMap.Width, bitMap.Height)
        bitMap.Dispose()
        bitMap = Nothing
        e.HasMorePages = False

    End Sub

    ''' <summary>
    ''' New PageSettings and PrinterSettings are created each time, so the dialog opens on defaults
    ''' rather than on the previous choice. Cancel keeps the earlier printSettings, and OK replaces
    ''' all five entries in the order the preview's indexes expect.
    ''' </summary>
    Private Sub mnuPageSetup_Click(sender As Object, e As EventArgs)
        PageSetupDialog1.PageSettings = New System.Drawing.Printing.PageSettings
        PageSetupDialog1.PrinterSettings = New System.Drawing.Printing.PrinterSettings
        PageSetupDialog1.ShowNetwork = False
        If (PageSetupDialog1.ShowDialog() = DialogResult.OK) Then
            printSettings.Clear()
            printSettings.Add(PageSetupDialog1.PageSettings.Margins)
            printSettings.Add(PageSetupDialog1.PageSettings.PaperSize)
            printSettings.Add(PageSetupDialog1.PageSettings.Landscape)
            printSettings.Add(PageSetupDialog1.PrinterSettings.PrinterName)
            printSettings.Add(PageSetupDialog1.PrinterSettings.PrintRange)
        End If
    End Sub

    ''' <summary>
    ''' PrintDocument1.Print raises PrintPage, which renders the selected tab.
    ''' </summary>
    Private Sub mnuPrint_Click(sender As Object, e As EventArgs)
        If PrintDialog1.ShowDialog = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds the embedded template name "PelteMex.Setup" + special text + firmware part + ".ini".
    ''' The special text is "X" when isSpecialSetup is set, followed in mode 1 by "_HA" or "_LL"
    ''' from the acquisition radio. The firmware part is the index, followed by "a" in mode 2, or by
    ''' "b" in mode 4 when isGEDatalake is True. Mode 1, special, high accuracy and index 3 give
    ''' "PelteMex.SetupX_HA3.ini"; mode 2 with index 6 gives "PelteMex.Setup6a.ini".
    ''' </summary>
    Private Function SelectSetup(ByVal firmwareIndex As Integer, ByVal isGEDatalake As Boolean, ByVal isSpecialSetup As Boolean) As ArrayList
        ' The "Setup2" start value is always replaced by one of the branches below.
        Dim setupStr As String = "Setup2"
        Dim specialTxt As String = ""

        If isSpecialSetup = True Then
            specialTxt = "X"
        End If

        If NorreLorMode = 1 Then
            If rdHighAccuracy.Checked = True Then
                specialTxt = specialTxt & "_HA"
            Else
                specialTxt = specialTxt & "_LL"
            End If
        End If

        If NorreLorMode = 2 Then
            setupStr = firmwareIndex & "a"
        ElseIf NorreLorMode = 4 AndAlso isGEDatalake = True Then
            setupStr = firmwareIndex & "b"
        Else
            setupStr = firmwareIndex
        End If

        Return LoadResourceFile("PelteMex.Setup" + specialTxt + setupStr + ".ini", False)
    End Function


End Class
