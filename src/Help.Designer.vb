Partial Class Help
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.TabStop = False
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Text = "Using the configurator" & vbCrLf & vbCrLf &
            "1. File > Open loads a device's Setup.ini; a new setup starts from the defaults." & vbCrLf &
            "2. Choose a page in the tree on the left; the settings of that page show on the right." & vbCrLf &
            "3. Each entry is checked as it is typed or left. A field in red holds an error: point at its icon to read why. A page that holds errors cannot be left until they are mended." & vbCrLf &
            "4. The Defaults button of a page puts its default values back; the Defaults button of the general page resets every page." & vbCrLf &
            "5. File > Save writes the setup back to the file that was opened, File > Save As to a file you name. Copy it to the device's memory card to apply it." & vbCrLf &
            "6. File > Print Preview, Page Setup and Print print the page on show." & vbCrLf & vbCrLf &
            "Start with /pmu to edit a microPMU parameter file."
        Me.ClientSize = New System.Drawing.Size(480, 300)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "Help"
        Me.Text = "Help"
        Me.ResumeLayout(False)
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
