<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUSB
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUSB))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FactoryPresetsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallFactoryPresetsToNVRAMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserPressetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetWaveDataToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadPresetDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreviewWaveformsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphicalAnalysisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset7ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset9ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset11ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Preset12ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DACToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DACCalibrationToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PolynomialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinearInterpolationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdjustPresetsToDACCalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.initial_comms_timeout = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.some_delay = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.USBIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VendorIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ConnectionToolStripMenuItem, Me.FactoryPresetsToolStripMenuItem, Me.UserPressetToolStripMenuItem, Me.PreviewWaveformsToolStripMenuItem, Me.DACToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(833, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem, Me.USBIDToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.FileToolStripMenuItem.Text = "Program"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ConnectionToolStripMenuItem
        '
        Me.ConnectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectToolStripMenuItem, Me.DisconnectToolStripMenuItem})
        Me.ConnectionToolStripMenuItem.Name = "ConnectionToolStripMenuItem"
        Me.ConnectionToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.ConnectionToolStripMenuItem.Text = "Connection"
        '
        'ConnectToolStripMenuItem
        '
        Me.ConnectToolStripMenuItem.Name = "ConnectToolStripMenuItem"
        Me.ConnectToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.ConnectToolStripMenuItem.Text = "Connect"
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.Enabled = False
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.DisconnectToolStripMenuItem.Text = "Disconnect"
        '
        'FactoryPresetsToolStripMenuItem
        '
        Me.FactoryPresetsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InstallFactoryPresetsToNVRAMToolStripMenuItem})
        Me.FactoryPresetsToolStripMenuItem.Name = "FactoryPresetsToolStripMenuItem"
        Me.FactoryPresetsToolStripMenuItem.Size = New System.Drawing.Size(98, 20)
        Me.FactoryPresetsToolStripMenuItem.Text = "Factory Presets"
        '
        'InstallFactoryPresetsToNVRAMToolStripMenuItem
        '
        Me.InstallFactoryPresetsToNVRAMToolStripMenuItem.Enabled = False
        Me.InstallFactoryPresetsToNVRAMToolStripMenuItem.Name = "InstallFactoryPresetsToNVRAMToolStripMenuItem"
        Me.InstallFactoryPresetsToNVRAMToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.InstallFactoryPresetsToNVRAMToolStripMenuItem.Text = "Install Factory Presets to NVRAM"
        '
        'UserPressetToolStripMenuItem
        '
        Me.UserPressetToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProjectToolStripMenuItem, Me.GetWaveDataToolStripMenuItem1, Me.UploadPresetDataToolStripMenuItem})
        Me.UserPressetToolStripMenuItem.Name = "UserPressetToolStripMenuItem"
        Me.UserPressetToolStripMenuItem.Size = New System.Drawing.Size(77, 20)
        Me.UserPressetToolStripMenuItem.Text = "User Preset"
        '
        'ProjectToolStripMenuItem
        '
        Me.ProjectToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.NewToolStripMenuItem, Me.SaveToolStripMenuItem})
        Me.ProjectToolStripMenuItem.Name = "ProjectToolStripMenuItem"
        Me.ProjectToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ProjectToolStripMenuItem.Text = "Project"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'GetWaveDataToolStripMenuItem1
        '
        Me.GetWaveDataToolStripMenuItem1.Enabled = False
        Me.GetWaveDataToolStripMenuItem1.Name = "GetWaveDataToolStripMenuItem1"
        Me.GetWaveDataToolStripMenuItem1.Size = New System.Drawing.Size(174, 22)
        Me.GetWaveDataToolStripMenuItem1.Text = "Get Wave Data"
        '
        'UploadPresetDataToolStripMenuItem
        '
        Me.UploadPresetDataToolStripMenuItem.Enabled = False
        Me.UploadPresetDataToolStripMenuItem.Name = "UploadPresetDataToolStripMenuItem"
        Me.UploadPresetDataToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.UploadPresetDataToolStripMenuItem.Text = "Upload Preset Data"
        '
        'PreviewWaveformsToolStripMenuItem
        '
        Me.PreviewWaveformsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GraphicalAnalysisToolStripMenuItem})
        Me.PreviewWaveformsToolStripMenuItem.Name = "PreviewWaveformsToolStripMenuItem"
        Me.PreviewWaveformsToolStripMenuItem.Size = New System.Drawing.Size(123, 20)
        Me.PreviewWaveformsToolStripMenuItem.Text = "Preview Waveforms"
        '
        'GraphicalAnalysisToolStripMenuItem
        '
        Me.GraphicalAnalysisToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Preset1ToolStripMenuItem, Me.Preset2ToolStripMenuItem, Me.Preset3ToolStripMenuItem, Me.Preset4ToolStripMenuItem, Me.Preset5ToolStripMenuItem, Me.Preset6ToolStripMenuItem, Me.Preset7ToolStripMenuItem, Me.Preset8ToolStripMenuItem, Me.Preset9ToolStripMenuItem, Me.Preset10ToolStripMenuItem, Me.Preset11ToolStripMenuItem, Me.Preset12ToolStripMenuItem})
        Me.GraphicalAnalysisToolStripMenuItem.Name = "GraphicalAnalysisToolStripMenuItem"
        Me.GraphicalAnalysisToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.GraphicalAnalysisToolStripMenuItem.Text = "Graphical Analysis"
        '
        'Preset1ToolStripMenuItem
        '
        Me.Preset1ToolStripMenuItem.Name = "Preset1ToolStripMenuItem"
        Me.Preset1ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset1ToolStripMenuItem.Text = "Preset 1"
        '
        'Preset2ToolStripMenuItem
        '
        Me.Preset2ToolStripMenuItem.Name = "Preset2ToolStripMenuItem"
        Me.Preset2ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset2ToolStripMenuItem.Text = "Preset 2"
        '
        'Preset3ToolStripMenuItem
        '
        Me.Preset3ToolStripMenuItem.Name = "Preset3ToolStripMenuItem"
        Me.Preset3ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset3ToolStripMenuItem.Text = "Preset 3"
        '
        'Preset4ToolStripMenuItem
        '
        Me.Preset4ToolStripMenuItem.Name = "Preset4ToolStripMenuItem"
        Me.Preset4ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset4ToolStripMenuItem.Text = "Preset 4"
        '
        'Preset5ToolStripMenuItem
        '
        Me.Preset5ToolStripMenuItem.Name = "Preset5ToolStripMenuItem"
        Me.Preset5ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset5ToolStripMenuItem.Text = "Preset 5"
        '
        'Preset6ToolStripMenuItem
        '
        Me.Preset6ToolStripMenuItem.Name = "Preset6ToolStripMenuItem"
        Me.Preset6ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset6ToolStripMenuItem.Text = "Preset 6"
        '
        'Preset7ToolStripMenuItem
        '
        Me.Preset7ToolStripMenuItem.Name = "Preset7ToolStripMenuItem"
        Me.Preset7ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset7ToolStripMenuItem.Text = "Preset 7"
        '
        'Preset8ToolStripMenuItem
        '
        Me.Preset8ToolStripMenuItem.Name = "Preset8ToolStripMenuItem"
        Me.Preset8ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset8ToolStripMenuItem.Text = "Preset 8"
        '
        'Preset9ToolStripMenuItem
        '
        Me.Preset9ToolStripMenuItem.Name = "Preset9ToolStripMenuItem"
        Me.Preset9ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset9ToolStripMenuItem.Text = "Preset 9"
        '
        'Preset10ToolStripMenuItem
        '
        Me.Preset10ToolStripMenuItem.Name = "Preset10ToolStripMenuItem"
        Me.Preset10ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset10ToolStripMenuItem.Text = "Preset 10"
        '
        'Preset11ToolStripMenuItem
        '
        Me.Preset11ToolStripMenuItem.Name = "Preset11ToolStripMenuItem"
        Me.Preset11ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset11ToolStripMenuItem.Text = "Preset 11"
        '
        'Preset12ToolStripMenuItem
        '
        Me.Preset12ToolStripMenuItem.Name = "Preset12ToolStripMenuItem"
        Me.Preset12ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.Preset12ToolStripMenuItem.Text = "Preset 12"
        '
        'DACToolStripMenuItem
        '
        Me.DACToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DACCalibrationToolToolStripMenuItem, Me.AdjustPresetsToDACCalibrationToolStripMenuItem})
        Me.DACToolStripMenuItem.Name = "DACToolStripMenuItem"
        Me.DACToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.DACToolStripMenuItem.Text = "DAC"
        '
        'DACCalibrationToolToolStripMenuItem
        '
        Me.DACCalibrationToolToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PolynomialToolStripMenuItem, Me.LinearInterpolationToolStripMenuItem})
        Me.DACCalibrationToolToolStripMenuItem.Name = "DACCalibrationToolToolStripMenuItem"
        Me.DACCalibrationToolToolStripMenuItem.Size = New System.Drawing.Size(253, 22)
        Me.DACCalibrationToolToolStripMenuItem.Text = "DAC Calibration Tool"
        '
        'PolynomialToolStripMenuItem
        '
        Me.PolynomialToolStripMenuItem.Name = "PolynomialToolStripMenuItem"
        Me.PolynomialToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.PolynomialToolStripMenuItem.Text = "Polynomial"
        '
        'LinearInterpolationToolStripMenuItem
        '
        Me.LinearInterpolationToolStripMenuItem.Name = "LinearInterpolationToolStripMenuItem"
        Me.LinearInterpolationToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.LinearInterpolationToolStripMenuItem.Text = "Linear Interpolation"
        '
        'AdjustPresetsToDACCalibrationToolStripMenuItem
        '
        Me.AdjustPresetsToDACCalibrationToolStripMenuItem.Name = "AdjustPresetsToDACCalibrationToolStripMenuItem"
        Me.AdjustPresetsToDACCalibrationToolStripMenuItem.Size = New System.Drawing.Size(253, 22)
        Me.AdjustPresetsToDACCalibrationToolStripMenuItem.Text = "Adjust Presets To DAC Calibration"
        '
        'initial_comms_timeout
        '
        Me.initial_comms_timeout.Interval = 5000
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.AddExtension = False
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "Function Generator Project Files|*.FGP"
        Me.OpenFileDialog1.FilterIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Enabled = False
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 297)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(833, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 54)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(51, 223)
        Me.TextBox1.TabIndex = 4
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(78, 54)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox2.Size = New System.Drawing.Size(51, 223)
        Me.TextBox2.TabIndex = 5
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(148, 54)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox3.Size = New System.Drawing.Size(51, 223)
        Me.TextBox3.TabIndex = 6
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(219, 54)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox4.Size = New System.Drawing.Size(51, 223)
        Me.TextBox4.TabIndex = 9
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(284, 54)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox5.Size = New System.Drawing.Size(51, 223)
        Me.TextBox5.TabIndex = 8
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(354, 54)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox6.Size = New System.Drawing.Size(51, 223)
        Me.TextBox6.TabIndex = 7
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(424, 54)
        Me.TextBox7.Multiline = True
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox7.Size = New System.Drawing.Size(51, 223)
        Me.TextBox7.TabIndex = 12
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(490, 54)
        Me.TextBox8.Multiline = True
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox8.Size = New System.Drawing.Size(51, 223)
        Me.TextBox8.TabIndex = 11
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(560, 54)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox9.Size = New System.Drawing.Size(51, 223)
        Me.TextBox9.TabIndex = 10
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(628, 54)
        Me.TextBox10.Multiline = True
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox10.Size = New System.Drawing.Size(51, 223)
        Me.TextBox10.TabIndex = 15
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(696, 54)
        Me.TextBox11.Multiline = True
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox11.Size = New System.Drawing.Size(51, 223)
        Me.TextBox11.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Enabled = False
        Me.Label1.Location = New System.Drawing.Point(12, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Preset 1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(75, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Preset 2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(145, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Preset 3"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Enabled = False
        Me.Label4.Location = New System.Drawing.Point(215, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Preset 4"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Location = New System.Drawing.Point(281, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Preset 5"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.Location = New System.Drawing.Point(351, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Preset 6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(421, 38)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Preset 7"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Enabled = False
        Me.Label8.Location = New System.Drawing.Point(487, 38)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Preset 8"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Enabled = False
        Me.Label9.Location = New System.Drawing.Point(557, 38)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Preset 9"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Enabled = False
        Me.Label10.Location = New System.Drawing.Point(627, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Preset 10"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Enabled = False
        Me.Label11.Location = New System.Drawing.Point(693, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Preset 11"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Location = New System.Drawing.Point(763, 38)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Preset 12"
        '
        'some_delay
        '
        Me.some_delay.Interval = 1000
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(764, 54)
        Me.TextBox12.Multiline = True
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox12.Size = New System.Drawing.Size(51, 223)
        Me.TextBox12.TabIndex = 28
        '
        'USBIDToolStripMenuItem
        '
        Me.USBIDToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VendorIDToolStripMenuItem})
        Me.USBIDToolStripMenuItem.Name = "USBIDToolStripMenuItem"
        Me.USBIDToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.USBIDToolStripMenuItem.Text = "USB ID"
        '
        'VendorIDToolStripMenuItem
        '
        Me.VendorIDToolStripMenuItem.Name = "VendorIDToolStripMenuItem"
        Me.VendorIDToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.VendorIDToolStripMenuItem.Text = "Vendor and Product IDs"
        '
        'frmUSB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(833, 319)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmUSB"
        Me.Text = "Function Generator mkII - Software v1.0"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UserPressetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetWaveDataToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadPresetDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents initial_comms_timeout As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents some_delay As System.Windows.Forms.Timer
    Friend WithEvents PreviewWaveformsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraphicalAnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset7ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset8ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset9ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset11ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Preset12ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents FactoryPresetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallFactoryPresetsToNVRAMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DACToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DACCalibrationToolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdjustPresetsToDACCalibrationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PolynomialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinearInterpolationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents USBIDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VendorIDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
