Partial Public Class Config
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the window in synchrophasor mode (NorreLorMode 1) when pmuMode is set; otherwise it
    ''' edits a NorreLor 3 setup, as the GE build (mode 4) when its assembly name says so.
    ''' </summary>
    Friend Sub New(ByVal pmuMode As Boolean)
        InitializeComponent()
        decpoint = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator(0)
        If pmuMode Then
            NorreLorMode = 1
            cboFirm.Items.Clear()
            cboFirm.Items.AddRange({"V0.x", "V1.x", "V2.x", "V3.x"})
        ElseIf My.Application.Info.AssemblyName = NORRELOR3CONF_GE Then
            NorreLorMode = 4
        Else
            NorreLorMode = 2
        End If
        setupTags = New Dictionary(Of String, String)
        printSettings = New List(Of Object)
        enable_1PhGroups = {Enable_1Phase_Group_1, Enable_1Phase_Group_2, Enable_1Phase_Group_3, Enable_1Phase_Group_4, Enable_1Phase_Group_5, Enable_1Phase_Group_6, Enable_1Phase_Group_7, Enable_1Phase_Group_8, Enable_1Phase_Group_9, Enable_1Phase_Group_10, Enable_1Phase_Group_11, Enable_1Phase_Group_12, Enable_1Phase_Group_13, Enable_1Phase_Group_14}
        singlePhNames = {Name_of_1Phase_Load_1, Name_of_1Phase_Load_2, Name_of_1Phase_Load_3, Name_of_1Phase_Load_4, Name_of_1Phase_Load_5, Name_of_1Phase_Load_6, Name_of_1Phase_Load_7, Name_of_1Phase_Load_8, Name_of_1Phase_Load_9, Name_of_1Phase_Load_10, Name_of_1Phase_Load_11, Name_of_1Phase_Load_12, Name_of_1Phase_Load_13, Name_of_1Phase_Load_14}
        enable_3PhGroups = {Enable_3Phase_Group_on_1_2_3, Enable_3Phase_Group_on_6_7_8, Enable_3Phase_Group_on_9_10_11, Enable_3Phase_Group_on_12_13_14}
        threePhNames = {Name_of_3Phase_Load_on_1_2_3, Name_of_3Phase_Load_on_6_7_8, Name_of_3Phase_Load_on_9_10_11, Name_of_3Phase_Load_on_12_13_14}
        current_voltage_assoc = {Current_I1_associated_to_Voltage, Current_I2_associated_to_Voltage, Current_I3_associated_to_Voltage, Current_I4_associated_to_Voltage, Current_I5_associated_to_Voltage, Current_I6_associated_to_Voltage, Current_I7_associated_to_Voltage, Current_I8_associated_to_Voltage, Current_I9_associated_to_Voltage, Current_I10_associated_to_Voltage, Current_I11_associated_to_Voltage, Current_I12_associated_to_Voltage, Current_I13_associated_to_Voltage, Current_I14_associated_to_Voltage}
        For i As Integer = 0 To UBound(current_voltage_assoc)
            current_voltage_assoc(i).Name = "pnl_I" & (i + 1)
        Next
        SNTbox = {I1SN, I2SN, I3SN, I4SN, I5SN, I6SN, I7SN, I8SN}
        moduleCbox = {I1Mod, I2Mod, I3Mod, I4Mod, I5Mod, I6Mod, I7Mod, I8Mod}
        transformerTypes = {Current_I1_Transformer_Type, Current_I4_Transformer_Type, Current_I5_Transformer_Type, Current_I6_Transformer_Type, Current_I7_Transformer_Type, Current_I8_Transformer_Type, Current_I9_Transformer_Type, Current_I10_Transformer_Type, Current_I11_Transformer_Type, Current_I12_Transformer_Type, Current_I13_Transformer_Type, Current_I14_Transformer_Type}
        setFieldLists()
        setSetupSections()
        addFieldVerification()
    End Sub

    Private Sub Config_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cboFirm.SelectedIndex = If(NorreLorMode Mod 2 = 0, 6, 3)
        rdNorreLor3.Checked = True
        rdHighAccuracy.Checked = True
        ' A new setup starts from the values of the built-in template, then each page's defaults.
        ReadSetup(SelectSetup(cboFirm.SelectedIndex, True, False), False)
        btnDefault_Click(btnDefault, EventArgs.Empty)
        SetObjVisibilityAfterSetup()
        treeConfig.SelectedNode = treeConfig.Nodes(0)
    End Sub

    'The tree shows the page of the node chosen, an inner tab through a child node.
    Private Sub treeConfig_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles treeConfig.AfterSelect
        Dim page As TreeNode = If(e.Node.Parent, e.Node)
        selectTab(page.Name, e.Node.Level, e.Node.Index)
        For Each node As TreeNode In treeConfig.Nodes
            highlightLabel(node Is page, node)
        Next
        If ConfigTab.SelectedTab.Name <> page.Name Then
            treeConfig.SelectedNode = treeConfig.Nodes(ConfigTab.SelectedTab.Name)
        End If
    End Sub

    ''' <summary>
    ''' Draws the visible children of parent onto bitMap at their places. Mono's DrawToBitmap paints
    ''' a control alone, without what it holds, so a printed page draws its children in turn.
    ''' </summary>
    Private Shared Sub drawChildren(ByVal parent As Control, ByVal bitMap As Bitmap, ByVal offset As Point)
        For i As Integer = parent.Controls.Count - 1 To 0 Step -1
            Dim child As Control = parent.Controls(i)
            If child.Visible Then
                Dim place As New Point(offset.X + child.Left, offset.Y + child.Top)
                child.DrawToBitmap(bitMap, New Rectangle(place, child.Size))
                ' Mono's DrawToBitmap leaves a combo box's text out.
                If TypeOf child Is ComboBox Then
                    Using g As Graphics = Graphics.FromImage(bitMap)
                        TextRenderer.DrawText(g, child.Text, child.Font, New Rectangle(place.X + 3, place.Y, child.Width - 20, child.Height), child.ForeColor, TextFormatFlags.VerticalCenter)
                    End Using
                End If
                drawChildren(child, bitMap, place)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws each node in the colours highlightLabel gives it (Mono's tree leaves a node's back
    ''' colour unpainted).
    ''' </summary>
    Private Sub treeConfig_DrawNode(sender As Object, e As DrawTreeNodeEventArgs) Handles treeConfig.DrawNode
        Dim back As Color = If(e.Node.BackColor.IsEmpty OrElse e.Node.BackColor = Color.Transparent, treeConfig.BackColor, e.Node.BackColor)
        Using brush As New SolidBrush(back)
            e.Graphics.FillRectangle(brush, e.Bounds)
        End Using
        TextRenderer.DrawText(e.Graphics, e.Node.Text, treeConfig.Font, e.Bounds, If(e.Node.ForeColor.IsEmpty, treeConfig.ForeColor, e.Node.ForeColor))
    End Sub

    '/// Helpers: each sets one property of every object handed to it.
    Private Sub enable_disable_Obj(ByVal state As Boolean, ByVal ParamArray objs() As Object)
        For Each obj As Object In objs
            obj.Enabled = state
        Next
    End Sub

    Private Sub visible_invisible_Obj(ByVal state As Boolean, ByVal ParamArray objs() As Object)
        For Each obj As Object In objs
            obj.Visible = state
        Next
    End Sub

    Private Sub check_unchecked_Obj(ByVal state As Boolean, ByVal ParamArray objs() As Object)
        For Each obj As Object In objs
            obj.Checked = state
        Next
    End Sub

    ''' <summary>
    ''' A relay panel is offered only while its event is on; switched off, its relays are cleared.
    ''' </summary>
    Private Sub setTag(ByVal relayPanel As Panel, ByVal enabled As Boolean)
        relayPanel.Tag = enabled
        relayPanel.Enabled = enabled
        If Not enabled Then
            For Each ctrl As Control In relayPanel.Controls
                If TypeOf ctrl Is CheckBox Then CType(ctrl, CheckBox).Checked = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Marks boxes whose value was changed for the user (True), or gives back their normal colour
    ''' where they hold no error (False).
    ''' </summary>
    Private Sub changeBackcolorTextbox(ByVal state As Boolean, ByVal boxes() As TextBox)
        For Each box As TextBox In boxes
            If state Then
                box.BackColor = Color.LightYellow
            ElseIf ErrorProvider1.GetError(box) = "" Then
                box.BackColor = SystemColors.Window
            End If
        Next
    End Sub

    ''' <summary>
    ''' The unit shown beside an analog channel's thresholds: the channel's own unit, or V when it
    ''' has none.
    ''' </summary>
    Private Function assignUnits(ByVal unit As String) As String
        If unit.Trim() = "" Then Return "V"
        Return unit.Trim()
    End Function

    ''' <summary>
    ''' True when the box holds the prefix followed by digits, length characters in all.
    ''' </summary>
    Private Function checkSerial(ByVal box As Object, ByVal length As Integer, ByVal prefix As String) As Boolean
        Dim text As String = box.Text
        Return text.Length = length AndAlso text.StartsWith(prefix) AndAlso text.Substring(prefix.Length).All(Function(c) Char.IsDigit(c))
    End Function

End Class
